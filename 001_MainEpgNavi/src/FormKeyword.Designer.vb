<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormKeyword
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_Keyword = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.txt_Keyword = New ComponentFactory.Krypton.Toolkit.KryptonTextBox
        Me.btn_Ok = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.btn_Cancel = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.SuspendLayout()
        '
        'lbl_Keyword
        '
        Me.lbl_Keyword.Location = New System.Drawing.Point(12, 10)
        Me.lbl_Keyword.Name = "lbl_Keyword"
        Me.lbl_Keyword.Size = New System.Drawing.Size(200, 16)
        Me.lbl_Keyword.Values.Text = "お気に入りに追加するキーワード"
        '
        'txt_Keyword
        '
        Me.txt_Keyword.Location = New System.Drawing.Point(15, 32)
        Me.txt_Keyword.Name = "txt_Keyword"
        Me.txt_Keyword.Size = New System.Drawing.Size(261, 20)
        Me.txt_Keyword.TabIndex = 0
        '
        'btn_Ok
        '
        Me.btn_Ok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn_Ok.Location = New System.Drawing.Point(111, 62)
        Me.btn_Ok.Name = "btn_Ok"
        Me.btn_Ok.Size = New System.Drawing.Size(80, 25)
        Me.btn_Ok.TabIndex = 1
        Me.btn_Ok.Values.Text = "OK"
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(195, 62)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(80, 25)
        Me.btn_Cancel.TabIndex = 2
        Me.btn_Cancel.Values.Text = "キャンセル"
        '
        'FormKeyword
        '
        Me.AcceptButton = Me.btn_Ok
        Me.CancelButton = Me.btn_Cancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(294, 98)
        Me.Controls.Add(Me.lbl_Keyword)
        Me.Controls.Add(Me.txt_Keyword)
        Me.Controls.Add(Me.btn_Ok)
        Me.Controls.Add(Me.btn_Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormKeyword"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "キーワード登録"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Keyword As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txt_Keyword As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents btn_Ok As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btn_Cancel As ComponentFactory.Krypton.Toolkit.KryptonButton
End Class
