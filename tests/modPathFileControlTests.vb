Imports System.Globalization
Imports System.Threading
Imports Xunit

' Tests of modPathFileControl, one a job (../shared/JOBS.md); one class, so that the controls are made one test at a time.
Public Class modPathFileControlTests
    <Fact>
    Public Sub FP_GetDispPathName_ShortensToHeadMarkAndTail()
        Assert.Equal("/tmp/file.txt", FP_GetDispPathName("/tmp/file.txt", 20))
        ' Past 20 characters, the middle folders are replaced by "..." while the root and the file
        ' name stay.
        Assert.Equal("/.../file.txt", FP_GetDispPathName("/home/user/documents/projects/file.txt", 20))
        ' A head of two slashes keeps the server name, and the last folder is kept too because it
        ' still fits within 25.
        Assert.Equal("//server/.../sub/file.txt", FP_GetDispPathName("//server/share/folder/sub/file.txt", 25))
        ' With no separator there is nothing to cut, so the name comes back whole even though it
        ' is longer than 10.
        Assert.Equal("averyveryverylongname.txt", FP_GetDispPathName("averyveryverylongname.txt", 10))
    End Sub

    <Fact>
    Public Sub FP_GetByteLength_CountsDoubleByteAsTwoInJapanese()
        ' The byte count depends on the current culture, so the culture is saved here and restored
        ' in Finally, even when an assertion fails.
        Dim objCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("ja-JP")
        Try
            ' Under ja-JP the kana counts as two bytes, giving 1 + 2 = 3, the same total as three
            ' ASCII letters.
            Assert.Equal(3, FP_GetByteLength("aあ"))
            Assert.Equal(3, FP_GetByteLength("abc"))
        Finally
            Thread.CurrentThread.CurrentCulture = objCulture
        End Try
    End Sub

    <Fact>
    Public Sub FP_GetFileName_TakesUrlTailOrFileName()
        Assert.Equal("file.zip", FP_GetFileName("http://example.com/dir/file.zip"))
        Assert.Equal("b.txt", FP_GetFileName("ftp://host/a/b.txt"))
        Assert.Equal("file.txt", FP_GetFileName("/tmp/dir/file.txt"))
        Assert.Equal("", FP_GetFileName(""))
        ' A NUL character inside the name is returned as it stands rather than rejected.
        Assert.Equal("a" & Chr(0) & "b", FP_GetFileName("a" & Chr(0) & "b"))
    End Sub

    <Fact>
    Public Sub FP_GetPathName_TakesFolder()
        Assert.Equal("/tmp/dir", FP_GetPathName("/tmp/dir/file.txt"))
        Assert.Equal("", FP_GetPathName(""))
    End Sub

    <Fact>
    Public Sub FP_GetFileExtension_TakesExtensionWithDot()
        Assert.Equal(".txt", FP_GetFileExtension("/tmp/dir/file.txt"))
        Assert.Equal("", FP_GetFileExtension(""))
    End Sub

    <Fact>
    Public Sub FP_GetLengthShowable_GrowsWithWidthAndEmptiesBox()
        Dim objTextBox As New TextBox With {.Width = 100}
        Dim intNarrow As Integer = FP_GetLengthShowable(objTextBox)
        ' Measuring is expected to leave the text box empty afterwards.
        Assert.Equal("", objTextBox.Text)
        objTextBox.Width = 200
        Dim intWide As Integer = FP_GetLengthShowable(objTextBox)
        ' Both counts must lie between 1 and 1000, and the wider box must show strictly more.
        Assert.InRange(intNarrow, 1, 1000)
        Assert.InRange(intWide, intNarrow + 1, 1000)
    End Sub

    <Fact>
    Public Sub FP_GetLengthShowableDGV_GrowsWithFirstColumnWidth()
        Dim objDGV As New DataGridView
        objDGV.Columns.Add("col1", "col1")
        objDGV.Columns(0).Width = 100
        Dim intNarrow As Integer = FP_GetLengthShowableDGV(objDGV)
        objDGV.Columns(0).Width = 200
        Dim intWide As Integer = FP_GetLengthShowableDGV(objDGV)
        Assert.InRange(intNarrow, 1, 1000)
        Assert.InRange(intWide, intNarrow + 1, 1000)
    End Sub
End Class
