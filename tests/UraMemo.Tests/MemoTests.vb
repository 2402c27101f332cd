''' <summary>
''' Tests when closing or erasing writes the memo block. Type sets the text and closes the window,
''' and the next step answers the save question. File lengths show whether the 1000-byte block was
''' appended, rewritten in place or cut.
''' </summary>
Public Class MemoTests
    Private Const Question As String = "確認"

    Private Shared Function Type(ByVal text As String) As Action(Of Form)
        Return Sub(f)
                   DirectCast(f, UraMemo.Form1).TextBox1.Text = text
                   f.Close()
               End Sub
    End Function

    <Fact>
    Public Sub SaveAppendsABlockThenOverwritesIt()
        Dim file As String = NewFile("a.lnk", 100)
        Assert.Equal({"[ a ] のメモ書き", Question}, Run({file}, Type("一行目"), Yes))
        ' 1100 is the file's own 100 bytes plus the 1000-byte block appended after them.
        Assert.Equal(1100, New FileInfo(file).Length)
        Assert.Equal("一行目", Saved()(0))

        Assert.Equal({"[ a ] のメモ書き", Question}, Run({file}, Type("二行目"), Yes))
        ' The length is still 1100, so the second save rewrote the existing block instead of
        ' adding one.
        Assert.Equal(1100, New FileInfo(file).Length)
        Assert.Equal("二行目", Saved()(0))
    End Sub

    <Fact>
    Public Sub SaveWritesNothingOnNoUnchangedTooLongOrLocked()
        Dim file As String = NewFile("a.lnk", 1200, Block("元", "", "", "", "x", "y", "z"))
        Dim before() As Byte = IO.File.ReadAllBytes(file)
        Assert.Equal({"[ a ] のメモ書き", Question}, Run({file}, Type("変更"), No))
        Assert.Equal({"[ a ] のメモ書き"}, Run({file}, Close))
        ' 500 of these characters take at least 1000 bytes in ISO-2022-JP, more than the block
        ' holds, so the save ends in an error.
        Assert.Equal({"[ a ] のメモ書き", Question, "エラー"}, Run({file}, Type(New String("長"c, 500)), Yes, Ok))
        ' A file that can't be opened for writing is reported, not passed over.
        Using lock As New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.Read)
            Assert.Equal({"[ a ] のメモ書き", Question, "エラー"}, Run({file}, Type("変更"), Yes, Ok))
        End Using
        ' None of the four runs changed a byte.
        Assert.Equal(before, IO.File.ReadAllBytes(file))
    End Sub

    <Fact>
    Public Sub EraseCutsTheBlockAndClosesWithoutSaving()
        Dim file As String = NewFile("a.lnk", 1200, Block("元", "", "", "", "x", "y", "z"))
        Dim clear As Action(Of Form) = Sub(f) DirectCast(f, UraMemo.Form1).メモの削除ToolStripMenuItem.PerformClick()
        Assert.Equal({"[ a ] のメモ書き", Question}, Run({file}, clear, Yes))
        ' The length is back to 1200, so the block after the file's own bytes was cut, and the
        ' window closed without asking to save.
        Assert.Equal(1200, New FileInfo(file).Length)
        ' Without a block nothing is asked and nothing is cut.
        Assert.Equal({"[ a ] のメモ書き", "[ a ] のメモ書き"}, Run({file}, clear, Close))
        Assert.Equal(1200, New FileInfo(file).Length)
    End Sub
End Class
