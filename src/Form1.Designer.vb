<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.リンクの編集ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.右リック登録ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.St1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.St2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.St3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.St4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.メモの削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip3 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ContextMenuStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(0, 27)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(592, 153)
        Me.TextBox1.TabIndex = 3
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AllowDrop = True
        Me.LinkLabel1.AutoEllipsis = True
        Me.LinkLabel1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.LinkLabel1.Location = New System.Drawing.Point(12, 200)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(59, 12)
        Me.LinkLabel1.TabIndex = 0
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "LinkLabel1"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.リンクの編集ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(129, 26)
        '
        'リンクの編集ToolStripMenuItem
        '
        Me.リンクの編集ToolStripMenuItem.Name = "リンクの編集ToolStripMenuItem"
        Me.リンクの編集ToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.リンクの編集ToolStripMenuItem.Text = "リンクの編集"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AllowDrop = True
        Me.LinkLabel2.AutoEllipsis = True
        Me.LinkLabel2.ContextMenuStrip = Me.ContextMenuStrip1
        Me.LinkLabel2.Location = New System.Drawing.Point(12, 220)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(59, 12)
        Me.LinkLabel2.TabIndex = 1
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "LinkLabel1"
        '
        'LinkLabel3
        '
        Me.LinkLabel3.AllowDrop = True
        Me.LinkLabel3.AutoEllipsis = True
        Me.LinkLabel3.ContextMenuStrip = Me.ContextMenuStrip1
        Me.LinkLabel3.Location = New System.Drawing.Point(12, 240)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(59, 12)
        Me.LinkLabel3.TabIndex = 2
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "LinkLabel1"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.右リック登録ToolStripMenuItem, Me.メモの削除ToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(592, 24)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        '右リック登録ToolStripMenuItem
        '
        Me.右リック登録ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.St1, Me.St2, Me.St3, Me.St4})
        Me.右リック登録ToolStripMenuItem.Name = "右リック登録ToolStripMenuItem"
        Me.右リック登録ToolStripMenuItem.Size = New System.Drawing.Size(71, 20)
        Me.右リック登録ToolStripMenuItem.Text = "登録・解除"
        '
        'St1
        '
        Me.St1.Name = "St1"
        Me.St1.Size = New System.Drawing.Size(189, 22)
        Me.St1.Text = "ショートカット"
        '
        'St2
        '
        Me.St2.Name = "St2"
        Me.St2.Size = New System.Drawing.Size(189, 22)
        Me.St2.Text = "インターネットショートカット"
        '
        'St3
        '
        Me.St3.Name = "St3"
        Me.St3.Size = New System.Drawing.Size(189, 22)
        Me.St3.Text = "画像(jpg)"
        '
        'St4
        '
        Me.St4.Name = "St4"
        Me.St4.Size = New System.Drawing.Size(189, 22)
        Me.St4.Text = "画像(bmp)"
        '
        'メモの削除ToolStripMenuItem
        '
        Me.メモの削除ToolStripMenuItem.Name = "メモの削除ToolStripMenuItem"
        Me.メモの削除ToolStripMenuItem.Size = New System.Drawing.Size(68, 20)
        Me.メモの削除ToolStripMenuItem.Text = "メモの削除"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 100
        Me.ToolTip1.ReshowDelay = 100
        '
        'ToolTip2
        '
        Me.ToolTip2.AutoPopDelay = 5000
        Me.ToolTip2.InitialDelay = 100
        Me.ToolTip2.ReshowDelay = 100
        '
        'ToolTip3
        '
        Me.ToolTip3.AutoPopDelay = 5000
        Me.ToolTip3.InitialDelay = 100
        Me.ToolTip3.ReshowDelay = 100
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(592, 276)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.LinkLabel3)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.TextBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.ShowInTaskbar = False
        Me.Text = "Form1"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents リンクの編集ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents 右リック登録ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip3 As System.Windows.Forms.ToolTip
    Friend WithEvents St1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents St2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents St3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents St4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents メモの削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
