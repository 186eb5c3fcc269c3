Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Drives each window as its user does: the open dialog's FileOk picks the file, a timer accepts
''' the folder dialog, and the form's own button starts the job.
''' </summary>
Public Class FormJobTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own fresh, randomly named temp folder, and Dispose deletes it
    ''' with everything inside once the test ends.
    ''' </summary>
    Private ReadOnly dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dir, True)
    End Sub

    Private Shared Sub ChooseFile(ByVal dialog As OpenFileDialog, ByVal fileName As String)
        dialog.FileName = fileName
        ' OnFileOk is not public, so reflection raises the FileOk event as if the user had pressed
        ' Open, without showing the dialog; FileName is set first so handlers read the chosen
        ' path.
        GetType(FileDialog).GetMethod("OnFileOk", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dialog, New Object() {New CancelEventArgs()})
    End Sub

    ''' <summary>
    ''' Clicks the button while a timer accepts, or else cancels, any modal dialog that the click opens.
    ''' </summary>
    Private Shared Sub ClickAnsweringDialogs(ByVal owner As Form, ByVal button As Button, ByVal accept As Boolean)
        ' The Windows Forms timer ticks on the UI thread through whatever message loop is running,
        ' so it keeps firing while a modal ShowDialog blocks inside PerformClick.
        Using timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       ' Only a modal form other than the owner that has an
                                       ' AcceptButton is answered; modal windows without one are
                                       ' left alone.
                                       Dim modal As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot owner AndAlso f.Modal AndAlso f.AcceptButton IsNot Nothing)
                                       If modal IsNot Nothing Then Call If(accept, modal.AcceptButton, modal.CancelButton).PerformClick()
                                   End Sub
            timer.Start()
            button.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub SplitWritesEachEntryIntoTheChosenFolder()
        Dim outDir As String = Directory.CreateDirectory(Path.Combine(dir, "out")).FullName
        ' The third name tries to leave the output folder; the assertions below check that no file
        ' is written there or one level up.
        Dim names As String() = {"a.txt", "b.bin", "../x"}
        Dim data As Byte()() = {Encoding.ASCII.GetBytes("hello"), New Byte() {0, 255, 1, 128, 10, 13}, Encoding.ASCII.GetBytes("outside")}
        Dim massPath As String = Path.Combine(dir, "t.mass")
        ' Archive layout is an Int32 zero, the entry count, then per entry an offset relative to
        ' the data area, a length and a 32-byte zero-padded ASCII name, followed by the entry
        ' bytes back to back; here the offsets are 0, 5 and 11.
        Using w As New BinaryWriter(File.Create(massPath))
            w.Write(0)
            w.Write(names.Length)
            Dim offset As Integer = 0
            For i As Integer = 0 To names.Length - 1
                w.Write(offset)
                w.Write(data(i).Length)
                w.Write(Encoding.ASCII.GetBytes(names(i).PadRight(32, ChrW(0))))
                offset += data(i).Length
            Next
            For Each entry As Byte() In data
                w.Write(entry)
            Next
        End Using

        Using form As New massSplit()
            form.Show()
            ChooseFile(form.massDialog, massPath)
            form.extrDialog.SelectedPath = outDir
            ' Another program holds the archive open for reading meanwhile.
            Using File.Open(massPath, FileMode.Open, FileAccess.Read, FileShare.Read)
                ClickAnsweringDialogs(form, form.bFileSplt, True)
            End Using
            Assert.Equal("분할완료", form.tRultText.Text)
            Assert.Equal(data(0), File.ReadAllBytes(Path.Combine(outDir, "a.txt")))
            Assert.Equal(data(1), File.ReadAllBytes(Path.Combine(outDir, "b.bin")))
            ' Exactly two files means the escaping entry was not written into the chosen folder
            ' either.
            Assert.Equal(2, Directory.GetFiles(outDir).Length)
            Assert.False(File.Exists(Path.Combine(dir, "x")))

            ' A second split whose folder dialog is cancelled writes nothing, though the folder is still selected.
            Array.ForEach(Directory.GetFiles(outDir), AddressOf File.Delete)
            ' The cancelled folder dialog must stop the split even though SelectedPath still holds
            ' the earlier folder.
            ClickAnsweringDialogs(form, form.bFileSplt, False)
            Assert.Empty(Directory.GetFiles(outDir))
        End Using
    End Sub

    <Fact>
    Public Sub SplitAsksForAFileWhenNoneIsChosen()
        Using form As New massSplit()
            form.Show()
            form.extrDialog.SelectedPath = dir
            ClickAnsweringDialogs(form, form.bFileSplt, True)
            Assert.Equal("MASS파일을 불러오세요", form.tRultText.Text)
        End Using
        ' The temp folder starts empty, so any entry here would mean the split wrote output
        ' without an archive.
        Assert.Empty(Directory.GetFileSystemEntries(dir))
    End Sub

    <Fact>
    Public Sub ExtractWritesTheDialogueBesideTheScript()
        Dim texts As String() = {"안녕" & vbLf & "hi", "bye"}
        Dim msdPath As String = Path.Combine(dir, "t.msd")
        Using w As New BinaryWriter(File.Create(msdPath))
            ' The header is 16 bytes (Int64 zero, count, Int32 zero), then 12-byte records of id,
            ' two Int16 values and a text offset, then UTF-16 texts each ended by four zero bytes.
            w.Write(0L)
            w.Write(texts.Length)
            w.Write(0)
            ' The first text starts at 16 + 12 × 2 = 40 (0x28); the five-character first text
            ' takes 10 + 4 bytes, putting the second at 54 (0x36).
            Dim offset As Integer = 16 + 12 * texts.Length
            For i As Integer = 0 To texts.Length - 1
                w.Write(&H1A + i)
                w.Write(CShort(1))
                w.Write(CShort(-1))
                w.Write(offset)
                offset += texts(i).Length * 2 + 4
            Next
            For Each text As String In texts
                w.Write(Encoding.Unicode.GetBytes(text))
                w.Write(0)
            Next
        End Using

        Using form As New msdExtr()
            form.Show()
            ChooseFile(form.msdDialog, msdPath)
            form.bFileExtr.PerformClick()
            Assert.Equal("성공", form.tRultText.Text)
        End Using
        Dim txtPath As String = Path.Combine(dir, "t.txt")
        ' The output must begin with the UTF-16 little-endian byte order mark.
        Assert.Equal(Encoding.Unicode.GetPreamble(), File.ReadAllBytes(txtPath).Take(2).ToArray())
        ' The id is printed as 8 hex digits, the Int16 -1 as FFFF, and the embedded line feed
        ' becomes ◘ so each entry stays on one line.
        Assert.Equal({"@INFO [대사갯수::2-INDEX/대사ID/고정/고정/대사포인터/대사]",
                      "$TEXT0001,0000001A,0001,FFFF,00000028:" & vbTab & "안녕◘hi",
                      "$TEXT0002,0000001B,0001,FFFF,00000036:" & vbTab & "bye"},
                     File.ReadAllLines(txtPath, Encoding.Unicode))
    End Sub

    <Fact>
    Public Sub ExtractAsksForAFileWhenNoneIsChosen()
        Using form As New msdExtr()
            form.Show()
            form.bFileExtr.PerformClick()
            Assert.Equal("MSD파일을 불러오세요", form.tRultText.Text)
        End Using
    End Sub
End Class
