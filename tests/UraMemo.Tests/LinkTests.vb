''' <summary>
''' Tests the memo window's three links as they are edited, filled by dropped files, hovered and
''' clicked. Each test gives Run a .lnk file of 1200 bytes of its own followed by a Block, so link i
''' starts with the block's i-th target and name. The steps raise the controls' protected handlers
''' through Raise, and the results are read from the window's controls, from Lnk or from Saved after
''' the run.
''' </summary>
Public Class LinkTests
    <Fact>
    Public Sub EditLinkByHand()
        Dim file As String = NewFile("a.lnk", 1200, Block("元", "t1", "t2", "t3", "n1", "n2", "n3"))
        Dim edit As Action(Of Form) = Sub(f)
                                          Dim m As UraMemo.Form1 = f
                                          ' WM_CONTEXTMENU from the keyboard, as Shift+F10 on the link sends it.
                                          Raise(m.LinkLabel2, "WndProc", Message.Create(m.LinkLabel2.Handle, &H7B, m.LinkLabel2.Handle, New IntPtr(-1)))
                                          ' The keyboard context message came from LinkLabel2, so
                                          ' this edit changes the second link's name and target.
                                          m.リンクの編集ToolStripMenuItem.PerformClick()
                                      End Sub
        ' The titles, in order, are the memo window, the name prompt, the target prompt, the memo
        ' window again for Close, and then the save question, so the name is asked for first.
        Assert.Equal({"[ a ] のメモ書き", "リンクの編集", "リンクの編集", "[ a ] のメモ書き", "確認"},
                     Run({file}, edit, Answer("新しい名前"), Answer("https://example.org/"), Close, Yes))
        Assert.Equal({"元", "t1", "https://example.org/", "t3", "n1", "新しい名前", "n3"}, Saved())
        ' The steps run out at the first question: Run cancels it, then the window, which asks nothing.
        Assert.Equal({"[ a ] のメモ書き", "リンクの編集", "[ a ] のメモ書き"}, Run({file}, edit))
        ' The cancelled edit wrote nothing, so the block still holds what the first run saved.
        Assert.Equal({"元", "t1", "https://example.org/", "t3", "n1", "新しい名前", "n3"}, Saved())
    End Sub

    ''' <summary>
    ''' Copy is the allowed effect and the effect starts as None, so a DragEnter handler that
    ''' accepts leaves Copy and one that refuses leaves None.
    ''' </summary>
    Private Shared Function Drag(ByVal format As String, ByVal data As Object) As DragEventArgs
        Return New DragEventArgs(New DataObject(format, data), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None)
    End Function

    <Fact>
    Public Sub DropFilesOnLinks()
        Dim url As String = NewFile("サイト.URL", 0)
        IO.File.WriteAllText(url, "[InternetShortcut]" & vbCrLf & "URL=https://example.org/" & vbCrLf)
        Dim plain As String = NewFile("doc.txt", 1)
        Dim got() As String = Nothing
        Dim drop As Action(Of Form) =
            Sub(f)
                Dim m As UraMemo.Form1 = f
                ' The label shows the .url file's name without its extension, and the link's
                ' target is its URL= line.
                Raise(m.LinkLabel2, "OnDragDrop", Drag(DataFormats.FileDrop, {url}))
                ' With two files dropped, only the first counts: the label reads doc and the
                ' target is the plain file's path.
                Raise(m.LinkLabel1, "OnDragDrop", Drag(DataFormats.FileDrop, {plain, url}))
                Dim files As DragEventArgs = Drag(DataFormats.FileDrop, {plain}), text As DragEventArgs = Drag(DataFormats.Text, "text")
                Raise(m.LinkLabel3, "OnDragEnter", files)
                Raise(m.LinkLabel3, "OnDragEnter", text)
                got = {m.LinkLabel1.Text, Lnk(0), m.LinkLabel2.Text, Lnk(1), Lnk(2), files.Effect.ToString(), text.Effect.ToString()}
                f.Close()
            End Sub
        ' The drops changed the memo, so closing asks whether to save, and No leaves the file
        ' unwritten.
        Run({NewFile("a.lnk", 1200, Block("", "t1", "t2", "t3", "n1", "n2", "n3"))}, drop, No)
        Assert.Equal({"doc", plain, "サイト", "https://example.org/", "t3", "Copy", "None"}, got)
    End Sub

    <Fact>
    Public Sub HoverShowsTheTarget()
        Dim tips() As String = Nothing
        Run({NewFile("a.lnk", 1200, Block("", "t1", "t2", "t3", "n1", "n2", "n3"))},
            Sub(f)
                Dim m As UraMemo.Form1 = f
                Dim labels() As LinkLabel = {m.LinkLabel1, m.LinkLabel2, m.LinkLabel3}
                For Each l As LinkLabel In labels
                    Raise(l, "OnMouseEnter", EventArgs.Empty)
                Next
                tips = {m.ToolTip1.GetToolTip(m.LinkLabel1), m.ToolTip2.GetToolTip(m.LinkLabel2), m.ToolTip3.GetToolTip(m.LinkLabel3)}
                f.Close()
            End Sub)
        Assert.Equal({"t1", "t2", "t3"}, tips)
    End Sub

    <Fact>
    Public Sub ClickStartsTheTarget()
        Dim script As String = NewFile("start.sh", 0)
        Dim marker As String = script & ".done"
        IO.File.WriteAllText(script, "#!/bin/sh" & vbLf & "touch '" & marker & "'" & vbLf)
        ' The script is started directly, so it must be executable.
        Process.Start("chmod", "+x " & script).WaitForExit()
        Dim click As Action(Of Form) = Sub(f)
                                           Dim m As UraMemo.Form1 = f
                                           Raise(m.LinkLabel1, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(m.LinkLabel1.Links(0)))
                                           Raise(m.LinkLabel2, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(m.LinkLabel2.Links(0)))
                                           f.Close()
                                       End Sub
        ' Link 2 is an empty slot: its failure to start shows nothing.
        Assert.Equal({"[ a ] のメモ書き"}, Run({NewFile("a.lnk", 1200, Block("", script, "", "", "n1", "n2", "n3"))}, click))
        ' The started process runs on its own, so the test waits up to five seconds for the
        ' marker.
        Assert.True(Threading.SpinWait.SpinUntil(Function() IO.File.Exists(marker), 5000))
    End Sub
End Class
