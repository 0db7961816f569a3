<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormStartup
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_Startup = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.btn_Ok = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.btn_Cancel = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.SuspendLayout()
        '
        'lbl_Startup
        '
        Me.lbl_Startup.Location = New System.Drawing.Point(12, 12)
        Me.lbl_Startup.Name = "lbl_Startup"
        Me.lbl_Startup.Size = New System.Drawing.Size(270, 48)
        Me.lbl_Startup.Values.Text = "EpgNaviへようこそ。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "最初に地域・チャンネルとプラグインの設定を行ってください。"
        '
        'btn_Ok
        '
        Me.btn_Ok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn_Ok.Location = New System.Drawing.Point(111, 68)
        Me.btn_Ok.Name = "btn_Ok"
        Me.btn_Ok.Size = New System.Drawing.Size(80, 25)
        Me.btn_Ok.TabIndex = 0
        Me.btn_Ok.Values.Text = "OK"
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(195, 68)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(80, 25)
        Me.btn_Cancel.TabIndex = 1
        Me.btn_Cancel.Values.Text = "キャンセル"
        '
        'FormStartup
        '
        Me.AcceptButton = Me.btn_Ok
        Me.CancelButton = Me.btn_Cancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(294, 104)
        Me.Controls.Add(Me.lbl_Startup)
        Me.Controls.Add(Me.btn_Ok)
        Me.Controls.Add(Me.btn_Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormStartup"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EpgNavi 初回起動"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl_Startup As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents btn_Ok As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btn_Cancel As ComponentFactory.Krypton.Toolkit.KryptonButton
End Class
