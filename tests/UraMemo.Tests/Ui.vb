''' <summary>
''' Plays the user while the program runs its own modal windows: a WinForms Timer hands each step
''' the newest visible window (the memo window, a MsgBox or an InputBox).
''' </summary>
Friend Module Ui
    Friend ReadOnly Yes As Action(Of Form) = Sub(f) f.DialogResult = DialogResult.Yes
    Friend ReadOnly No As Action(Of Form) = Sub(f) f.DialogResult = DialogResult.No
    Friend ReadOnly Ok As Action(Of Form) = Sub(f) f.DialogResult = DialogResult.OK
    Friend ReadOnly Close As Action(Of Form) = Sub(f) f.Close()

    ''' <summary>
    ''' Starts the program as UraMemo.exe args does and returns the titles of the windows it
    ''' showed, in order. A step runs outside the Tick, so that a dialog it opens leaves the timer
    ''' free; a window still open when the steps have run out is cancelled and its title listed too.
    ''' </summary>
    Friend Function Run(ByVal args() As String, ByVal ParamArray steps() As Action(Of Form)) As List(Of String)
        Dim queue As New Queue(Of Action(Of Form))(steps)
        Dim titles As New List(Of String)
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               Dim f As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Visible)
                               If f Is Nothing Then Return
                               titles.Add(f.Text)
                               If queue.Count > 0 Then f.BeginInvoke(queue.Dequeue(), f) Else f.DialogResult = DialogResult.Cancel
                           End Sub
        t.Start()
        Try
            UraMemo.Main.main(args)
        Finally
            t.Dispose()
        End Try
        Return titles
    End Function

    ''' <summary>Answers an InputBox with the given text.</summary>
    Friend Function Answer(ByVal text As String) As Action(Of Form)
        Return Sub(f)
                   f.Controls.OfType(Of TextBox)().Single().Text = text
                   f.DialogResult = DialogResult.OK
               End Sub
    End Function

    ''' <summary>A memo block as the program writes it: text, three targets, three names.</summary>
    Friend Function Block(ByVal text As String, ByVal ParamArray links() As String) As Byte()
        Dim b() As Byte = System.Text.Encoding.GetEncoding("ISO-2022-JP").GetBytes(
            vbCrLf & "<Sht-Memo>" & vbCrLf & Chr(2) & text & Chr(2) & String.Join(Chr(2), links) & Chr(2))
        ReDim Preserve b(999)
        Return b
    End Function

    ''' <summary>What LoadCmt reads from the last file the program was started on: text, targets, names.</summary>
    Friend Function Saved() As String()
        Dim text As String = "", targets(2) As String, names(2) As String
        Assert.True(UraMemo.Main.LoadCmt(text, targets, names))
        Return {text}.Concat(targets).Concat(names).ToArray()
    End Function

    ''' <summary>A new file of the given name: some bytes of its own, then the block if any.</summary>
    Friend Function NewFile(ByVal name As String, ByVal size As Integer, Optional ByVal memo() As Byte = Nothing) As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(dir)
        Dim file As String = Path.Combine(dir, name)
        Using s As New FileStream(file, FileMode.Create)
            s.Write(New Byte(size - 1) {}, 0, size)
            If memo IsNot Nothing Then s.Write(memo, 0, memo.Length)
        End Using
        Return file
    End Function

    ''' <summary>Raises a control's event as Windows Forms does, through its protected On... method or WndProc.</summary>
    Friend Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As Object)
        c.GetType().GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {e})
    End Sub
End Module
