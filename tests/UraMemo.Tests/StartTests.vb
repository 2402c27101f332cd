Imports System.IO
Imports Xunit

Public Class StartTests
    <Fact>
    Public Sub NoArgumentShowsThePlainWindow()
        Assert.Equal({"裏メモ Ver1.0.0"}, Run({}, Close))
    End Sub

    <Fact>
    Public Sub ShortcutShowsItsMemo()
        ' A path split at its space, with the extension in capitals, as a shell may hand it on.
        Dim file As String = NewFile("my memo.LNK", 1200, Block("本文です", "a", "b", "c", "リンク1", "リンク2", "リンク3"))
        Dim shown() As String = Nothing
        Dim titles = Run(file.Split(" "c), Sub(f)
                                               Dim m As UraMemo.Form1 = f
                                               shown = {m.TextBox1.Text, m.LinkLabel1.Text, m.LinkLabel2.Text, m.LinkLabel3.Text}
                                               f.Close()
                                           End Sub)
        Assert.Equal({"[ my memo ] のメモ書き"}, titles)
        Assert.Equal({"本文です", "リンク1", "リンク2", "リンク3"}, shown)
    End Sub

    <Fact>
    Public Sub ShortcutWithoutMemoShowsNothing()
        Dim shown() As String = Nothing
        Dim titles = Run({NewFile("a.lnk", 1500)}, Sub(f)
                                                      Dim m As UraMemo.Form1 = f
                                                      shown = {m.TextBox1.Text, m.LinkLabel1.Text, m.LinkLabel2.Text, m.LinkLabel3.Text}
                                                      f.Close()
                                                  End Sub)
        Assert.Equal({"[ a ] のメモ書き"}, titles)
        Assert.Equal({"", "Nothing", "Nothing", "Nothing"}, shown)
    End Sub

    <Fact>
    Public Sub OtherFileEndsWithoutWindow()
        Dim file As String = NewFile("a.txt", 10)
        Assert.Empty(Run({file}))
        Assert.Equal(10, New FileInfo(file).Length)
    End Sub
End Class
