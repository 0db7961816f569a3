<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormConfigMail
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_RdMailPass = New System.Windows.Forms.Label()
        Me.txt_RdMailPass = New System.Windows.Forms.TextBox()
        Me.lbl_MailTo = New System.Windows.Forms.Label()
        Me.txt_MailTo = New System.Windows.Forms.TextBox()
        Me.lbl_Smtp = New System.Windows.Forms.Label()
        Me.lbl_MailFrom = New System.Windows.Forms.Label()
        Me.txt_Smtp = New System.Windows.Forms.TextBox()
        Me.txt_MailFrom = New System.Windows.Forms.TextBox()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.txt_Pop = New System.Windows.Forms.TextBox()
        Me.gpb_Pro = New System.Windows.Forms.GroupBox()
        Me.rbo_Smtp = New System.Windows.Forms.RadioButton()
        Me.rbo_PopBeforeSmtp = New System.Windows.Forms.RadioButton()
        Me.lbl_MailPass = New System.Windows.Forms.Label()
        Me.lbl_UserID = New System.Windows.Forms.Label()
        Me.txt_MailPass = New System.Windows.Forms.TextBox()
        Me.txt_UserID = New System.Windows.Forms.TextBox()
        Me.lbl_Pop = New System.Windows.Forms.Label()
        Me.txt_PopPort = New System.Windows.Forms.TextBox()
        Me.txt_SmtpPort = New System.Windows.Forms.TextBox()
        Me.rbo_RD = New System.Windows.Forms.RadioButton()
        Me.rbo_REGZA = New System.Windows.Forms.RadioButton()
        Me.chk_Pro = New System.Windows.Forms.CheckBox()
        Me.gpb_SendType = New System.Windows.Forms.GroupBox()
        Me.lbl_MailHosoku = New System.Windows.Forms.Label()
        Me.chk_Use_SSL = New System.Windows.Forms.CheckBox()
        Me.gpb_Pro.SuspendLayout()
        Me.gpb_SendType.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_RdMailPass
        '
        Me.lbl_RdMailPass.AutoSize = True
        Me.lbl_RdMailPass.Location = New System.Drawing.Point(18, 156)
        Me.lbl_RdMailPass.Name = "lbl_RdMailPass"
        Me.lbl_RdMailPass.Size = New System.Drawing.Size(96, 12)
        Me.lbl_RdMailPass.TabIndex = 48
        Me.lbl_RdMailPass.Text = "RDメールパスワード"
        '
        'txt_RdMailPass
        '
        Me.txt_RdMailPass.Location = New System.Drawing.Point(121, 153)
        Me.txt_RdMailPass.Name = "txt_RdMailPass"
        Me.txt_RdMailPass.Size = New System.Drawing.Size(142, 19)
        Me.txt_RdMailPass.TabIndex = 6
        '
        'lbl_MailTo
        '
        Me.lbl_MailTo.AutoSize = True
        Me.lbl_MailTo.Location = New System.Drawing.Point(37, 74)
        Me.lbl_MailTo.Name = "lbl_MailTo"
        Me.lbl_MailTo.Size = New System.Drawing.Size(77, 12)
        Me.lbl_MailTo.TabIndex = 46
        Me.lbl_MailTo.Text = "送信先アドレス"
        '
        'txt_MailTo
        '
        Me.txt_MailTo.Location = New System.Drawing.Point(121, 71)
        Me.txt_MailTo.Multiline = True
        Me.txt_MailTo.Name = "txt_MailTo"
        Me.txt_MailTo.Size = New System.Drawing.Size(206, 51)
        Me.txt_MailTo.TabIndex = 3
        '
        'lbl_Smtp
        '
        Me.lbl_Smtp.AutoSize = True
        Me.lbl_Smtp.Location = New System.Drawing.Point(39, 131)
        Me.lbl_Smtp.Name = "lbl_Smtp"
        Me.lbl_Smtp.Size = New System.Drawing.Size(75, 12)
        Me.lbl_Smtp.TabIndex = 44
        Me.lbl_Smtp.Text = "SMTPサーバー"
        '
        'lbl_MailFrom
        '
        Me.lbl_MailFrom.AutoSize = True
        Me.lbl_MailFrom.Location = New System.Drawing.Point(37, 49)
        Me.lbl_MailFrom.Name = "lbl_MailFrom"
        Me.lbl_MailFrom.Size = New System.Drawing.Size(77, 12)
        Me.lbl_MailFrom.TabIndex = 43
        Me.lbl_MailFrom.Text = "送信元アドレス"
        '
        'txt_Smtp
        '
        Me.txt_Smtp.Location = New System.Drawing.Point(121, 128)
        Me.txt_Smtp.Name = "txt_Smtp"
        Me.txt_Smtp.Size = New System.Drawing.Size(142, 19)
        Me.txt_Smtp.TabIndex = 4
        '
        'txt_MailFrom
        '
        Me.txt_MailFrom.Location = New System.Drawing.Point(121, 46)
        Me.txt_MailFrom.Name = "txt_MailFrom"
        Me.txt_MailFrom.Size = New System.Drawing.Size(206, 19)
        Me.txt_MailFrom.TabIndex = 2
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(188, 399)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 30
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(272, 399)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 40
        Me.btn_Cancel.Text = "キャンセル"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'txt_Pop
        '
        Me.txt_Pop.Location = New System.Drawing.Point(92, 44)
        Me.txt_Pop.Name = "txt_Pop"
        Me.txt_Pop.Size = New System.Drawing.Size(142, 19)
        Me.txt_Pop.TabIndex = 12
        '
        'gpb_Pro
        '
        Me.gpb_Pro.Controls.Add(Me.lbl_MailHosoku)
        Me.gpb_Pro.Controls.Add(Me.gpb_SendType)
        Me.gpb_Pro.Controls.Add(Me.lbl_MailPass)
        Me.gpb_Pro.Controls.Add(Me.lbl_UserID)
        Me.gpb_Pro.Controls.Add(Me.txt_MailPass)
        Me.gpb_Pro.Controls.Add(Me.txt_UserID)
        Me.gpb_Pro.Location = New System.Drawing.Point(20, 187)
        Me.gpb_Pro.Name = "gpb_Pro"
        Me.gpb_Pro.Size = New System.Drawing.Size(327, 201)
        Me.gpb_Pro.TabIndex = 10
        Me.gpb_Pro.TabStop = False
        '
        'rbo_Smtp
        '
        Me.rbo_Smtp.AutoSize = True
        Me.rbo_Smtp.Location = New System.Drawing.Point(10, 71)
        Me.rbo_Smtp.Name = "rbo_Smtp"
        Me.rbo_Smtp.Size = New System.Drawing.Size(89, 16)
        Me.rbo_Smtp.TabIndex = 11
        Me.rbo_Smtp.Text = "②SMTP認証"
        Me.rbo_Smtp.UseVisualStyleBackColor = True
        '
        'rbo_PopBeforeSmtp
        '
        Me.rbo_PopBeforeSmtp.AutoSize = True
        Me.rbo_PopBeforeSmtp.Checked = True
        Me.rbo_PopBeforeSmtp.Location = New System.Drawing.Point(10, 22)
        Me.rbo_PopBeforeSmtp.Name = "rbo_PopBeforeSmtp"
        Me.rbo_PopBeforeSmtp.Size = New System.Drawing.Size(129, 16)
        Me.rbo_PopBeforeSmtp.TabIndex = 10
        Me.rbo_PopBeforeSmtp.TabStop = True
        Me.rbo_PopBeforeSmtp.Text = "①POP Before SMTP"
        Me.rbo_PopBeforeSmtp.UseVisualStyleBackColor = True
        '
        'lbl_MailPass
        '
        Me.lbl_MailPass.AutoSize = True
        Me.lbl_MailPass.Location = New System.Drawing.Point(42, 175)
        Me.lbl_MailPass.Name = "lbl_MailPass"
        Me.lbl_MailPass.Size = New System.Drawing.Size(52, 12)
        Me.lbl_MailPass.TabIndex = 56
        Me.lbl_MailPass.Text = "パスワード"
        '
        'lbl_UserID
        '
        Me.lbl_UserID.AutoSize = True
        Me.lbl_UserID.Location = New System.Drawing.Point(38, 150)
        Me.lbl_UserID.Name = "lbl_UserID"
        Me.lbl_UserID.Size = New System.Drawing.Size(56, 12)
        Me.lbl_UserID.TabIndex = 55
        Me.lbl_UserID.Text = "ユーザーID"
        '
        'txt_MailPass
        '
        Me.txt_MailPass.Location = New System.Drawing.Point(101, 172)
        Me.txt_MailPass.Name = "txt_MailPass"
        Me.txt_MailPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_MailPass.Size = New System.Drawing.Size(203, 19)
        Me.txt_MailPass.TabIndex = 21
        '
        'txt_UserID
        '
        Me.txt_UserID.Location = New System.Drawing.Point(101, 147)
        Me.txt_UserID.Name = "txt_UserID"
        Me.txt_UserID.Size = New System.Drawing.Size(203, 19)
        Me.txt_UserID.TabIndex = 20
        '
        'lbl_Pop
        '
        Me.lbl_Pop.AutoSize = True
        Me.lbl_Pop.Location = New System.Drawing.Point(18, 47)
        Me.lbl_Pop.Name = "lbl_Pop"
        Me.lbl_Pop.Size = New System.Drawing.Size(67, 12)
        Me.lbl_Pop.TabIndex = 51
        Me.lbl_Pop.Text = "POPサーバー"
        '
        'txt_PopPort
        '
        Me.txt_PopPort.Location = New System.Drawing.Point(240, 44)
        Me.txt_PopPort.Name = "txt_PopPort"
        Me.txt_PopPort.Size = New System.Drawing.Size(55, 19)
        Me.txt_PopPort.TabIndex = 13
        Me.txt_PopPort.Text = "110"
        '
        'txt_SmtpPort
        '
        Me.txt_SmtpPort.Location = New System.Drawing.Point(272, 128)
        Me.txt_SmtpPort.Name = "txt_SmtpPort"
        Me.txt_SmtpPort.Size = New System.Drawing.Size(55, 19)
        Me.txt_SmtpPort.TabIndex = 5
        Me.txt_SmtpPort.Text = "25"
        '
        'rbo_RD
        '
        Me.rbo_RD.AutoSize = True
        Me.rbo_RD.Checked = True
        Me.rbo_RD.Location = New System.Drawing.Point(39, 12)
        Me.rbo_RD.Name = "rbo_RD"
        Me.rbo_RD.Size = New System.Drawing.Size(76, 16)
        Me.rbo_RD.TabIndex = 0
        Me.rbo_RD.TabStop = True
        Me.rbo_RD.Text = "RDシリーズ"
        Me.rbo_RD.UseVisualStyleBackColor = True
        '
        'rbo_REGZA
        '
        Me.rbo_REGZA.AutoSize = True
        Me.rbo_REGZA.Location = New System.Drawing.Point(121, 12)
        Me.rbo_REGZA.Name = "rbo_REGZA"
        Me.rbo_REGZA.Size = New System.Drawing.Size(61, 16)
        Me.rbo_REGZA.TabIndex = 1
        Me.rbo_REGZA.Text = "REGZA"
        Me.rbo_REGZA.UseVisualStyleBackColor = True
        '
        'chk_Pro
        '
        Me.chk_Pro.AutoSize = True
        Me.chk_Pro.Location = New System.Drawing.Point(31, 185)
        Me.chk_Pro.Name = "chk_Pro"
        Me.chk_Pro.Size = New System.Drawing.Size(115, 16)
        Me.chk_Pro.TabIndex = 7
        Me.chk_Pro.Text = "高度な設定を有効"
        Me.chk_Pro.UseVisualStyleBackColor = True
        '
        'gpb_SendType
        '
        Me.gpb_SendType.Controls.Add(Me.chk_Use_SSL)
        Me.gpb_SendType.Controls.Add(Me.rbo_Smtp)
        Me.gpb_SendType.Controls.Add(Me.txt_Pop)
        Me.gpb_SendType.Controls.Add(Me.rbo_PopBeforeSmtp)
        Me.gpb_SendType.Controls.Add(Me.lbl_Pop)
        Me.gpb_SendType.Controls.Add(Me.txt_PopPort)
        Me.gpb_SendType.Location = New System.Drawing.Point(8, 18)
        Me.gpb_SendType.Name = "gpb_SendType"
        Me.gpb_SendType.Size = New System.Drawing.Size(313, 96)
        Me.gpb_SendType.TabIndex = 8
        Me.gpb_SendType.TabStop = False
        Me.gpb_SendType.Text = "送信タイプ"
        '
        'lbl_MailHosoku
        '
        Me.lbl_MailHosoku.AutoSize = True
        Me.lbl_MailHosoku.Location = New System.Drawing.Point(9, 117)
        Me.lbl_MailHosoku.Name = "lbl_MailHosoku"
        Me.lbl_MailHosoku.Size = New System.Drawing.Size(251, 24)
        Me.lbl_MailHosoku.TabIndex = 58
        Me.lbl_MailHosoku.Text = "①の場合はPOPサーバー、②の場合はSMTP認証の" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ユーザーID・パスワードを設定してください(必須)"
        '
        'chk_Use_SSL
        '
        Me.chk_Use_SSL.AutoSize = True
        Me.chk_Use_SSL.Location = New System.Drawing.Point(122, 72)
        Me.chk_Use_SSL.Name = "chk_Use_SSL"
        Me.chk_Use_SSL.Size = New System.Drawing.Size(77, 16)
        Me.chk_Use_SSL.TabIndex = 14
        Me.chk_Use_SSL.Text = "SSLを有効"
        Me.chk_Use_SSL.UseVisualStyleBackColor = True
        '
        'FormConfigMail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(374, 435)
        Me.Controls.Add(Me.chk_Pro)
        Me.Controls.Add(Me.rbo_REGZA)
        Me.Controls.Add(Me.rbo_RD)
        Me.Controls.Add(Me.txt_SmtpPort)
        Me.Controls.Add(Me.gpb_Pro)
        Me.Controls.Add(Me.lbl_RdMailPass)
        Me.Controls.Add(Me.txt_RdMailPass)
        Me.Controls.Add(Me.lbl_MailTo)
        Me.Controls.Add(Me.txt_MailTo)
        Me.Controls.Add(Me.lbl_Smtp)
        Me.Controls.Add(Me.lbl_MailFrom)
        Me.Controls.Add(Me.txt_Smtp)
        Me.Controls.Add(Me.txt_MailFrom)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.btn_Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormConfigMail"
        Me.Text = "メール設定"
        Me.gpb_Pro.ResumeLayout(False)
        Me.gpb_Pro.PerformLayout()
        Me.gpb_SendType.ResumeLayout(False)
        Me.gpb_SendType.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_RdMailPass As System.Windows.Forms.Label
    Friend WithEvents txt_RdMailPass As System.Windows.Forms.TextBox
    Friend WithEvents lbl_MailTo As System.Windows.Forms.Label
    Friend WithEvents txt_MailTo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Smtp As System.Windows.Forms.Label
    Friend WithEvents lbl_MailFrom As System.Windows.Forms.Label
    Friend WithEvents txt_Smtp As System.Windows.Forms.TextBox
    Friend WithEvents txt_MailFrom As System.Windows.Forms.TextBox
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents txt_Pop As System.Windows.Forms.TextBox
    Friend WithEvents gpb_Pro As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_UserID As System.Windows.Forms.Label
    Friend WithEvents txt_MailPass As System.Windows.Forms.TextBox
    Friend WithEvents txt_UserID As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Pop As System.Windows.Forms.Label
    Friend WithEvents lbl_MailPass As System.Windows.Forms.Label
    Friend WithEvents txt_PopPort As System.Windows.Forms.TextBox
    Friend WithEvents txt_SmtpPort As System.Windows.Forms.TextBox
    Friend WithEvents rbo_RD As System.Windows.Forms.RadioButton
    Friend WithEvents rbo_REGZA As System.Windows.Forms.RadioButton
    Friend WithEvents rbo_Smtp As System.Windows.Forms.RadioButton
    Friend WithEvents rbo_PopBeforeSmtp As System.Windows.Forms.RadioButton
    Friend WithEvents chk_Pro As System.Windows.Forms.CheckBox
    Friend WithEvents gpb_SendType As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_MailHosoku As System.Windows.Forms.Label
    Friend WithEvents chk_Use_SSL As System.Windows.Forms.CheckBox
End Class
