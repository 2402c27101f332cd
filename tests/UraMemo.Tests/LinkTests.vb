Imports System.Windows.Forms
Imports Xunit

Public Class LinkTests
    Private Shared Function Links(ByVal file As String) As String()
        UraMemo.Main.xFile = file
        Dim text As String = "", targets(2) As String, names(2) As String
        Assert.True(UraMemo.Main.LoadCmt(text, targets, names))
        Return targets.Concat(names).ToArray()
    End Function

    <Fact>
    Public Sub EditLinkByHand()
        Dim file As String = NewFile("a.lnk", 1200, Block("元", "t1", "t2", "t3", "n1", "n2", "n3"))
        Dim edit As Action(Of Form) = Sub(f)
                                          Dim m As UraMemo.Form1 = f
                                          ' WM_CONTEXTMENU from the keyboard, as Shift+F10 on the link sends it.
                                          Raise(m.LinkLabel2, "WndProc", Message.Create(m.LinkLabel2.Handle, &H7B, m.LinkLabel2.Handle, New IntPtr(-1)))
                                          m.リンクの編集ToolStripMenuItem.PerformClick()
                                      End Sub
        Assert.Equal({"[ a ] のメモ書き", "リンクの編集", "リンクの編集", "[ a ] のメモ書き", "確認"},
                     Run({file}, edit, Answer("新しい名前"), Answer("https://example.org/"), Close, Yes))
        Assert.Equal({"t1", "https://example.org/", "t3", "n1", "新しい名前", "n3"}, Links(file))
        ' The steps run out at the first question: Run cancels it, then the window, which asks nothing.
        Assert.Equal({"[ a ] のメモ書き", "リンクの編集", "[ a ] のメモ書き"}, Run({file}, edit))
        Assert.Equal({"t1", "https://example.org/", "t3", "n1", "新しい名前", "n3"}, Links(file))
    End Sub
End Class
