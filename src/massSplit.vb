' Unpacks a MASS archive into separate files. The open button and the dialog's FileOk handler
' store the chosen path in sFileName, and the split handler does nothing but show a prompt until
' it is set. Splitting reads an 8-byte header whose second Int32 is the entry count, then a table
' of 40-byte entries (Int32 start, Int32 size, 32-char name). Each entry's bytes are then copied
' to a file of that name under a folder the user picks, with the status text and progress bar
' updated per entry.
Imports System.IO

Public Class massSplit
    ''' <summary>
    ''' Path of the chosen archive. An empty value means no file is chosen, and the split handler
    ''' then only shows a prompt.
    ''' </summary>
    Dim sFileName As String

    Private Sub bFileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bFileOpen.Click
        ' State is cleared before the dialog opens, so cancelling it leaves no stale path for the
        ' split handler.
        sFileName = ""
        tFileName.Text = ""
        tRultText.Text = ""
        statusBar.Value = 0
        massDialog.Filter = "MASS (*.mass)|*.mass|* (*.*)|*.*"
        massDialog.ShowDialog()
    End Sub
    Private Sub massDialog_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles massDialog.FileOk
        tFileName.Text = massDialog.FileName
        sFileName = tFileName.Text
    End Sub

    Private Sub bFileSplit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bFileSplt.Click
        If sFileName <> "" Then
            Dim entry_count As Integer
            Dim pointer_start As ArrayList
            Dim pointer_size As ArrayList
            Dim pointer_name As ArrayList
            Dim data_start As Integer

            Dim tmpSavepath As String = ""
            If extrDialog.ShowDialog() = DialogResult.OK Then
                tmpSavepath = extrDialog.SelectedPath
            End If

            If tmpSavepath <> "" Then
                tmpSavepath = tmpSavepath & "\"
                ' baseFull is the chosen folder with exactly one trailing separator. It is used
                ' below to keep every output path inside that folder.
                Dim baseFull As String = Path.GetFullPath(tmpSavepath)
                If Not baseFull.EndsWith(Path.DirectorySeparatorChar.ToString) Then
                    baseFull = baseFull & Path.DirectorySeparatorChar
                End If
                Dim MyStream As FileStream = New FileStream(tFileName.Text, FileMode.Open, FileAccess.Read)
                Dim tmpData As BinaryReader = New BinaryReader(MyStream)
                ' The first Int32 of the header is read and discarded; the second is the entry
                ' count.
                tmpData.ReadInt32()
                entry_count = tmpData.ReadInt32()
                pointer_start = New ArrayList
                pointer_name = New ArrayList
                pointer_size = New ArrayList
                For i As Integer = 0 To entry_count - 1
                    pointer_start.Add(tmpData.ReadInt32())
                    pointer_size.Add(tmpData.ReadInt32())
                    pointer_name.Add(charTostr(tmpData.ReadChars(32)))
                Next
                ' Entry start offsets are relative to the end of the table: 8 header bytes plus 40
                ' per entry. With 3 entries, data begins at byte 128, so an entry with start 16 is
                ' read from byte 144.
                data_start = 40 * pointer_start.Count + 8
                For h As Integer = 0 To pointer_start.Count - 1
                    tRultText.Text = pointer_name(h) & "....."
                    MyStream.Position = pointer_start(h) + data_start
                    Dim tmpData_B As Byte() = tmpData.ReadBytes(pointer_size(h))
                    Dim outPath As String = Path.GetFullPath(Path.Combine(tmpSavepath, pointer_name(h).ToString))
                    ' Names that resolve outside the chosen folder, such as ones climbing with
                    ' "..", or that resolve to the folder itself are skipped without writing a
                    ' file. Their bytes have still been read.
                    If outPath.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase) AndAlso outPath.Length > baseFull.Length Then
                        Dim outstream As FileStream = New FileStream(outPath, FileMode.Create, FileAccess.Write)
                        Dim output As BinaryWriter = New BinaryWriter(outstream)
                        output.Write(tmpData_B)
                        output.Close()
                        outstream.Close()
                    End If
                    ' DoEvents lets the form repaint the status text and progress bar while this
                    ' loop runs on the UI thread.
                    Application.DoEvents()
                    statusBar.Value = (h / pointer_start.Count) * 100
                    tRultText.Text = pointer_name(h) & "분할완료..."
                Next
                tmpData.Close()
                MyStream.Close()
                tRultText.Text = "분할완료"
            End If
        Else
            tRultText.Text = "MASS파일을 불러오세요"
        End If
    End Sub
    ''' <summary>
    ''' Builds a string from a fixed-width name field by dropping every NUL character, not only
    ''' trailing padding. A 32-char field holding "a.bin" followed by zeros yields "a.bin".
    ''' </summary>
    Function charTostr(ByVal argChr() As Char)
        Dim fstr As String = ""
        For i As Integer = 0 To argChr.Length - 1
            If Asc(argChr(i)) <> 0 Then
                fstr = fstr & argChr(i)
            End If
        Next
        Return fstr
    End Function

    Private Sub massSplit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 349
        Me.Height = 107
        tFileName.Location = New Point(2, 4)
        tRultText.Location = New Point(2, 29)
        bFileOpen.Location = New Point(269, 4)
        bFileSplt.Location = New Point(269, 29)
        statusBar.Location = New Point(2, 52)

    End Sub
End Class
