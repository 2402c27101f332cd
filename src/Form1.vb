' Shows a text box and three link labels whose targets are kept in Lnk. A file dropped on a label
' becomes its target, with .url shortcuts resolved to the address inside them, and clicking a
' label opens that target through the shell. The St1–St4 menu items add or remove a shell verb
' under HKEY_CLASSES_ROOT for .lnk, .url, .jpg and .bmp files. That verb's command runs this
' program with the clicked file as its argument. RegGet builds the verb's key path for Aru,
' Yuukou, Mukou and CheckReg, and CheckReg sets the check marks from the registry at load and
' after every toggle.
Imports System.Windows.Forms
Imports System.IO
Imports System.Drawing
Imports Microsoft.Win32

Public Class Form1
    ''' <summary>
    ''' Four quotes in a literal make a single double-quote character, used to wrap paths in the
    ''' registry command so a path with spaces stays one argument.
    ''' </summary>
    Public Quote As String = """"
    ''' <summary>
    ''' Set only by the erase handler, so closing the form afterwards does not write the memo back
    ''' through SaveCmt.
    ''' </summary>
    Dim Erased As Boolean

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Saving on close happens only when xFile names an existing file and the memo was not
        ' erased in this session.
        If File.Exists(xFile) Then
            If Erased = False Then SaveCmt()
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' At the smallest allowed height of 200, SizeChanged gives the text box a height of 60 and
        ' places the labels at 100, 120 and 140.
        Me.MinimumSize = New Size(300, 200)
        CheckReg()
    End Sub

    Private Sub Form1_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.SizeChanged
        ' Sizes follow the outer form size, e.g. a 400-wide form gives a 391-wide text box and
        ' 371-wide labels.
        TextBox1.Width = Me.Width - 9
        TextBox1.Height = Me.Height - 140
        LinkLabel1.Top = Me.Height - 100
        LinkLabel2.Top = Me.Height - 80
        LinkLabel3.Top = Me.Height - 60
        LinkLabel1.Width = TextBox1.Width - 20
        LinkLabel2.Width = TextBox1.Width - 20
        LinkLabel3.Width = TextBox1.Width - 20
    End Sub

    Private Sub LinkLabel1_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles LinkLabel1.DragDrop
        Dim xData As Object, xFile As String
        xData = e.Data.GetData(DataFormats.FileDrop)
        ' Only the first of several dropped files is used; this local xFile is separate from the
        ' form-level one tested in FormClosing.
        xFile = xData(0)
        LinkLabel1.Text = Path.GetFileNameWithoutExtension(xFile)
        ' The label shows the bare file name while the slot stores the target, e.g. dropping
        ' Site.url shows "Site" and stores the URL inside it.
        Lnk(0) = GetLink(xFile)
    End Sub

    Private Sub LinkLabel2_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles LinkLabel2.DragDrop
        Dim xData As Object, xFile As String
        xData = e.Data.GetData(DataFormats.FileDrop)
        xFile = xData(0)
        LinkLabel2.Text = Path.GetFileNameWithoutExtension(xFile)
        ' Same as LinkLabel1, filling slot 1.
        Lnk(1) = GetLink(xFile)
    End Sub

    Private Sub LinkLabel3_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles LinkLabel3.DragDrop
        Dim xData As Object, xFile As String
        xData = e.Data.GetData(DataFormats.FileDrop)
        xFile = xData(0)
        LinkLabel3.Text = Path.GetFileNameWithoutExtension(xFile)
        ' Same as LinkLabel1, filling slot 2.
        Lnk(2) = GetLink(xFile)
    End Sub

    Private Function GetLink(xFile As String) As String
        Try
            ' Lowercasing lets ".URL" match as well.
            Dim ext As String = StrConv(Path.GetExtension(xFile), VbStrConv.Lowercase)
            If ext = ".url" Then
                Dim objShell As New IWshRuntimeLibrary.WshShell
                ' CreateShortcut on an existing .url file loads it, so TargetPath returns the
                ' address stored in it.
                Dim objLink As IWshRuntimeLibrary.IWshURLShortcut = objShell.CreateShortcut(xFile)
                GetLink = objLink.TargetPath
            Else
                GetLink = xFile
            End If
        Catch ex As Exception
            ' On any failure, and for every extension but .url, the dropped path itself becomes
            ' the target.
            GetLink = xFile
        End Try
    End Function

    Private Sub LinkLabel_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles LinkLabel1.DragEnter, LinkLabel2.DragEnter, LinkLabel3.DragEnter
        ' Without the Copy effect the drop is refused and DragDrop never fires.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub LinkLabel1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel1.MouseEnter
        Dim lbl As System.Windows.Forms.LinkLabel = CType(sender, LinkLabel)
        With ToolTip1
            ' The tooltip is set on each hover, so it shows the slot's current target, including
            ' one changed through the edit menu.
            .SetToolTip(lbl, Lnk(0))
            .ShowAlways = True
            .Active = True
        End With
    End Sub

    Private Sub LinkLabel2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel2.MouseEnter
        Dim lbl As System.Windows.Forms.LinkLabel = CType(sender, LinkLabel)
        With ToolTip2
            .SetToolTip(lbl, Lnk(1))
            .ShowAlways = True
            .Active = True
        End With
    End Sub

    Private Sub LinkLabel3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel3.MouseEnter
        Dim lbl As System.Windows.Forms.LinkLabel = CType(sender, LinkLabel)
        With ToolTip3
            .SetToolTip(lbl, Lnk(2))
            .ShowAlways = True
            .Active = True
        End With
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            ' The shell opens files, folders and URLs alike; a failure such as an empty slot or a
            ' missing file produces no message.
            Process.Start(Lnk(0))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Try
            Process.Start(Lnk(1))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Try
            Process.Start(Lnk(2))
        Catch ex As Exception

        End Try
    End Sub

    Private Function Aru(xRegkey As String) As Boolean
        Try
            ' The key is opened read-only and closed at once; only its existence matters, and any
            ' exception counts as absent.
            Dim regkey As RegistryKey = Registry.ClassesRoot.OpenSubKey(xRegkey, False)
            If regkey Is Nothing Then Return False
            regkey.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub Yuukou(xExt As String)
        Try
            ' For example, a startup path of C:\Tools and a product name of Memo give
            ' "C:\Tools\Memo" "%1", and Explorer replaces %1 with the clicked file.
            Dim xCmd2 As String = Quote & Path.Combine(Application.StartupPath, Application.ProductName) & Quote & " " & Quote & "%1" & Quote
            Dim xSKey As String = RegGet(xExt)
            ' An empty path means RegGet failed, so nothing is written.
            If xSKey = "" Then Exit Sub
            ' CreateSubKey also creates the verb key above command, and the command goes into the
            ' default value.
            Dim key2 As RegistryKey = Registry.ClassesRoot.CreateSubKey(xSKey & "\command")
            key2.SetValue("", xCmd2)
            key2.Close()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub Mukou(xExt As String)
        Try
            Dim xSKey As String = RegGet(xExt)
            If xSKey = "" Then Exit Sub
            ' Removes the verb key together with its command subkey; errors are ignored.
            Registry.ClassesRoot.DeleteSubKeyTree(xSKey)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CheckReg()
        Dim xSKey As String = RegGet(".lnk")
        ' The path must also be non-empty, because RegGet returns "" when it fails.
        If Aru(xSKey) = True AndAlso xSKey <> "" Then St1.Checked = True Else St1.Checked = False
        xSKey = RegGet(".url")
        If Aru(xSKey) = True AndAlso xSKey <> "" Then St2.Checked = True Else St2.Checked = False
        xSKey = RegGet(".jpg")
        If Aru(xSKey) = True AndAlso xSKey <> "" Then St3.Checked = True Else St3.Checked = False
        xSKey = RegGet(".bmp")
        If Aru(xSKey) = True AndAlso xSKey <> "" Then St4.Checked = True Else St4.Checked = False
    End Sub

    Private Sub St1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles St1.Click
        ' An unchecked item registers the verb and a checked one removes it; CheckReg then sets
        ' the mark from the registry, so a change that failed leaves the mark as it was.
        If St1.Checked = False Then Yuukou(".lnk") Else Mukou(".lnk")
        CheckReg()
    End Sub

    Private Sub St2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles St2.Click
        If St2.Checked = False Then Yuukou(".url") Else Mukou(".url")
        CheckReg()
    End Sub

    Private Sub St3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles St3.Click
        If St3.Checked = False Then Yuukou(".jpg") Else Mukou(".jpg")
        CheckReg()
    End Sub

    Private Sub St4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles St4.Click
        If St4.Checked = False Then Yuukou(".bmp") Else Mukou(".bmp")
        CheckReg()
    End Sub

    ''' <summary>
    ''' Reads the default value of the extension key (its file type) and returns
    ''' "&lt;type&gt;\shell\裏メモ", or "&lt;extension&gt;\shell\裏メモ" when the type has no key.
    ''' Returns "" if any step throws.
    ''' </summary>
    Private Function RegGet(ByVal xExt As String) As String
        Try
            Dim typName As String = xExt
            Dim xKey, yKey As RegistryKey
            xKey = Registry.ClassesRoot.OpenSubKey(xExt)
            ' A missing extension key leaves xKey as Nothing, so this call throws and the method
            ' returns "".
            Dim name As String = xKey.GetValue("")
            yKey = Registry.ClassesRoot.OpenSubKey(name)
            If Not yKey Is Nothing Then
                typName = name
                yKey.Close()
            End If
            xKey.Close()
            ' For example, if ".jpg" has the default value "jpegfile" and that key exists, the
            ' result is "jpegfile\shell\裏メモ".
            Return typName & "\shell\裏メモ"
        Catch ex As Exception
            RegGet = ""
        End Try
    End Function

    Private Sub リンクの編集ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles リンクの編集ToolStripMenuItem.Click
        ' The link is the label the menu was opened on; Cancel (an empty answer) leaves it as it was.
        Dim lbl As LinkLabel = CType(ContextMenuStrip1.SourceControl, LinkLabel)
        ' The label's position in this array is its slot in Lnk, e.g. LinkLabel2 gives 1.
        Dim i As Integer = Array.IndexOf(New LinkLabel() {LinkLabel1, LinkLabel2, LinkLabel3}, lbl)
        Dim xName As String = InputBox("リンクの名前", "リンクの編集", lbl.Text)
        If xName = "" Then Exit Sub
        ' Both answers are required before anything changes, so cancelling the second box also
        ' keeps the old name.
        Dim xLink As String = InputBox("リンク先", "リンクの編集", Lnk(i))
        If xLink = "" Then Exit Sub
        lbl.Text = xName
        Lnk(i) = xLink
    End Sub

    Private Sub メモの削除ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles メモの削除ToolStripMenuItem.Click
        ' Each array has three elements, indices 0 to 2, one per label.
        Dim xLnk(2) As String, xLnkCm(2) As String
        Dim xCmt As String = ""
        ' Nothing is erased unless LoadCmt returns True.
        If Not LoadCmt(xCmt, xLnk, xLnkCm) Then Exit Sub
        Dim r As MsgBoxResult = MsgBox("めもの内容をクリアします。" & vbLf & "よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "確認")
        If r <> MsgBoxResult.Yes Then Exit Sub
        EraseCmt()
        ' Setting Erased before Dispose keeps FormClosing from calling SaveCmt for the erased
        ' memo.
        Erased = True
        Me.Dispose()
    End Sub

End Class
