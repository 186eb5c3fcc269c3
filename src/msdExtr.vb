' Dumps the text entries of an MSD file to a UTF-16 text file beside it, with the extension
' changed to .txt. The open button and the FileOk handler set sFileName, and extraction runs only
' when it is set. Extraction reads an entry count at byte 8 and a table starting at byte 16 of
' 12-byte entries (Int32 id, two Int16 values, Int32 offset). It then reads each entry's UTF-16
' text and writes one line per entry holding its index, the four table values in zero-padded hex,
' and the text.
Imports System.IO

Public Class msdExtr
    Dim sFileName As String

    Private Sub bFileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bFileOpen.Click
        sFileName = ""
        tFileName.Text = ""
        tRultText.Text = ""
        msdDialog.Filter = "MSD (*.msd)|*.msd|* (*.*)|*.*"
        msdDialog.ShowDialog()
    End Sub
    Private Sub msdDialog_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles msdDialog.FileOk
        tFileName.Text = msdDialog.FileName
        sFileName = tFileName.Text
    End Sub

    Private Sub bFileExtr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bFileExtr.Click
        If sFileName <> "" Then
            Dim MyStream As FileStream = New FileStream(sFileName, FileMode.Open, FileAccess.Read)
            ' Unicode encoding makes ReadChars consume two bytes per character, which the length
            ' arithmetic below relies on.
            Dim tmpData As BinaryReader = New BinaryReader(MyStream, System.Text.Encoding.Unicode)
            Dim SaveStream As FileStream
            Dim SaveText As StreamWriter
            Dim savePath As String = Path.ChangeExtension(sFileName, ".txt")
            Dim sTextID As String, sCheck1 As String, sTextName2 As String, sTextOffset As String
            Dim nLength As Long
            Dim nCount As Integer

            nLength = MyStream.Length
            MyStream.Position = 8
            nCount = tmpData.ReadInt32()
            ' Bytes 12 to 15 are skipped; the entry table begins at byte 16.
            MyStream.Position = 16
            Dim pointer_id As ArrayList
            Dim pointer_check As ArrayList
            Dim pointer_2name As ArrayList
            Dim pointer_offset As ArrayList
            pointer_id = New ArrayList
            pointer_check = New ArrayList
            pointer_2name = New ArrayList
            pointer_offset = New ArrayList
            For i As Integer = 0 To nCount - 1
                pointer_id.Add(tmpData.ReadInt32())
                pointer_check.Add(tmpData.ReadInt16())
                pointer_2name.Add(tmpData.ReadInt16())
                pointer_offset.Add(tmpData.ReadInt32())
            Next
            SaveStream = New FileStream(savePath, FileMode.Create)
            SaveText = New StreamWriter(SaveStream, System.Text.Encoding.Unicode)
            SaveText.WriteLine("@INFO [대사갯수::" & nCount & "-INDEX/대사ID/고정/고정/대사포인터/대사]")
            sTextID = ""
            sCheck1 = ""
            sTextName2 = ""
            sTextOffset = ""
            Dim schr As String
            For h As Integer = 0 To nCount - 1
                MyStream.Position = pointer_offset(h)
                ' Text length is the gap to the next entry's absolute offset, or to the end of the
                ' file for the last entry, minus 4 bytes, then halved for UTF-16. For example,
                ' offsets 256 and 266 give (266-256-4)/2 = 3 characters. Offsets are expected to
                ' ascend in table order.
                If (h = nCount - 1) Then
                    schr = charTostring(tmpData.ReadChars((nLength - pointer_offset(h) - 4) / 2))
                Else
                    schr = charTostring(tmpData.ReadChars((pointer_offset(h + 1) - pointer_offset(h) - 4) / 2))
                End If
                ' Each hex value is right-aligned in a fixed width and its padding spaces are
                ' turned into zeros. So id 255 becomes "000000FF" and an Int16 of 1 becomes
                ' "0001".
                sTextID = String.Format("{0,8:G}", Hex(pointer_id(h))).Replace(" ", "0")
                sCheck1 = String.Format("{0,4:G}", Hex(pointer_check(h))).Replace(" ", "0")
                sTextName2 = String.Format("{0,4:G}", Hex(pointer_2name(h))).Replace(" ", "0")
                sTextOffset = String.Format("{0,8:G}", Hex(pointer_offset(h))).Replace(" ", "0")
                ' Each line is $TEXT, a four-digit 1-based index, the four hex fields separated by
                ' commas, then a colon, a tab and the entry text.
                SaveText.WriteLine("$TEXT" & String.Format("{0:0000}", (h + 1)) & "," & sTextID & "," & sCheck1 & "," & sTextName2 & "," & sTextOffset & ":" & vbTab & schr)
            Next
            tRultText.Text = "성공"
            SaveText.Close()
            SaveStream.Close()
            tmpData.Close()
            MyStream.Close()
        Else
            tRultText.Text = "MSD파일을 불러오세요"
        End If
    End Sub

    Private Sub msdExtr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 349
        Me.Height = 87
        tFileName.Location = New Point(2, 4)
        tRultText.Location = New Point(2, 29)
        bFileOpen.Location = New Point(269, 4)
        bFileExtr.Location = New Point(269, 29)
    End Sub
    ''' <summary>
    ''' Copies characters unchanged except line feeds, which become ◘ so each entry's text stays on
    ''' one output line. Carriage returns are kept as they are.
    ''' </summary>
    Function charTostring(ByVal strArg() As Char)
        Dim tmpstr As String = ""
        For i As Integer = 0 To strArg.Length - 1
            If Asc(strArg(i)) = 10 Then
                tmpstr = tmpstr & "◘"
            Else
                tmpstr = tmpstr & strArg(i)
            End If
        Next
        Return tmpstr
    End Function
End Class
