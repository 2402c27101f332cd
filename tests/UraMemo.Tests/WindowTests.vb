''' <summary>
''' Tests what the program shows for its start arguments and how the window lays out its controls.
''' The window titles come from the list Run returns, and the text, sizes and positions are read
''' inside a step.
''' </summary>
Public Class WindowTests
    <Fact>
    Public Sub NoArgumentShowsThePlainWindow()
        Assert.Equal({"裏メモ Ver1.0.0"}, Run({}, Close))
    End Sub

    <Fact>
    Public Sub ShortcutShowsItsMemo()
        Dim shown As New List(Of String)
        Dim look As Action(Of Form) = Sub(f)
                                          Dim m As UraMemo.Form1 = f
                                          shown.AddRange({f.Text, m.TextBox1.Text, m.LinkLabel1.Text, m.LinkLabel2.Text, m.LinkLabel3.Text})
                                          f.Close()
                                      End Sub
        ' A path split at its space, with the extension in capitals, as a shell may hand it on.
        Run(NewFile("my memo.LNK", 1200, Block("本文です", "a", "b", "c", "リンク1", "リンク2", "リンク3")).Split(" "c), look)
        ' A file without a block.
        Run({NewFile("a.lnk", 1500)}, look)
        ' The window title is the file name without its extension. For the file without a block,
        ' the text is empty and each label reads Nothing.
        Assert.Equal({"[ my memo ] のメモ書き", "本文です", "リンク1", "リンク2", "リンク3",
                      "[ a ] のメモ書き", "", "Nothing", "Nothing", "Nothing"}, shown)
    End Sub

    <Fact>
    Public Sub OtherFileEndsWithoutWindow()
        Dim file As String = NewFile("a.txt", 10)
        ' For a file that is not a shortcut, no window appears and the file is left as it was.
        Assert.Empty(Run({file}))
        Assert.Equal(10, New FileInfo(file).Length)
    End Sub

    <Fact>
    Public Sub LayoutFollowsTheWindowSize()
        Dim layout() As Integer = Nothing, smallest As Drawing.Size
        Run({}, Sub(f)
                    Dim m As UraMemo.Form1 = f
                    f.Height = 300
                    ' Setting 300 first makes this a real size change, so the layout runs at 276
                    ' whatever the starting height.
                    f.Height = 276
                    layout = {m.TextBox1.Height, m.LinkLabel1.Top, m.LinkLabel2.Top, m.LinkLabel3.Top, m.LinkLabel1.Width - f.Width}
                    ' Mono leaves the clamping to the window manager, which gets MinimumSize.
                    smallest = f.MinimumSize
                    f.Close()
                End Sub)
        ' At a height of 276, TextBox1 is 136 high, the link tops are 20 pixels apart, and
        ' LinkLabel1 is 29 pixels narrower than the window.
        Assert.Equal({136, 176, 196, 216, -29}, layout)
        Assert.Equal(New Drawing.Size(300, 200), smallest)
    End Sub
End Class
