''' <summary>
''' Edits the mail settings held in the shared cls_Config. On load, the stored values are copied
''' into the controls. On OK, the required fields and port numbers are checked, the values are
''' written back and the form closes with DialogResult.OK. Every check comes before the first write,
''' so a rejected entry leaves cls_Config untouched. Cancel closes the form without writing
''' anything.
''' </summary>
Public Class FormConfigMail
    Public frm_Copy As New FormCopy
    Public ExeFileName As String = ""
    ''' <summary>
    ''' Built from the assembly directory plus a trailing backslash, so a file name can be appended
    ''' directly. It is evaluated once, when each form instance is created.
    ''' </summary>
    Private PluginFilePath As String = GetAssmblyDirecrtory() & "\"
    ''' <summary>
    ''' Shared, so the Shift-JIS encoding is looked up once for the type rather than once per form
    ''' instance.
    ''' </summary>
    Private Shared enc_jis As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift-JIS")

    Private Sub FormConfigMail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Mail_Type 0 selects RD. Any other value, not only 1, selects REGZA.
        If cls_Config.Mail_Type = 0 Then
            rbo_RD.Checked = True
            rbo_REGZA.Checked = False
        Else
            rbo_RD.Checked = False
            rbo_REGZA.Checked = True
        End If

        Me.txt_MailFrom.Text = cls_Config.Mail_From
        If cls_Config.Mail_To.Length > 0 Then
            ' Stored addresses are separated by bare LF. Converting them to CRLF makes the
            ' multiline box show one address per line.
            Me.txt_MailTo.Text = cls_Config.Mail_To.Replace(vbLf, vbCrLf)
        End If
        Me.txt_Smtp.Text = cls_Config.Mail_Smtp
        Me.txt_SmtpPort.Text = cls_Config.Mail_SmtpPort
        Me.txt_RdMailPass.Text = cls_Config.Mail_RdMailPass
        Me.txt_UserID.Text = cls_Config.Mail_UserID
        Me.txt_MailPass.Text = cls_Config.Mail_MailPass
        Me.txt_Pop.Text = cls_Config.Mail_Pop
        Me.txt_PopPort.Text = cls_Config.Mail_PopPort
        If cls_Config.Mail_Pro Then
            Me.chk_Pro.Checked = True
        Else
            Me.chk_Pro.Checked = False
        End If

        If cls_Config.Mail_Use_SSL Then
            Me.chk_Use_SSL.Checked = True
        Else
            Me.chk_Use_SSL.Checked = False
        End If
        ' Smtp_Type 0 means POP-before-SMTP. Any other value selects plain SMTP, matching the 0/1
        ' written back on OK.
        If cls_Config.Mail_Smtp_Type = 0 Then
            Me.rbo_PopBeforeSmtp.Checked = True
            Me.rbo_Smtp.Checked = False
        Else
            Me.rbo_PopBeforeSmtp.Checked = False
            Me.rbo_Smtp.Checked = True
        End If

    End Sub

    Private Sub btn_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Try

            ' Each required field is checked in turn. The first blank one shows a warning, takes
            ' the focus and exits. User ID, mail password and POP server are not required.
            If Me.txt_MailFrom.Text.Trim = "" Then
                MessageBox.Show("送信元アドレスは必須です", "必須入力", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Me.txt_MailFrom.Focus()
                Exit Sub
            End If

            If Me.txt_MailTo.Text.Trim = "" Then
                MessageBox.Show("送信先アドレスは必須です", "必須入力", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Me.txt_MailTo.Focus()
                Exit Sub
            End If

            If Me.txt_Smtp.Text.Trim = "" Then
                MessageBox.Show("SMTPサーバーは必須です", "必須入力", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Me.txt_Smtp.Focus()
                Exit Sub
            End If

            If Me.txt_SmtpPort.Text.Trim = "" Then
                MessageBox.Show("SMTPポート番号は必須です", "必須入力", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Me.txt_SmtpPort.Focus()
                Exit Sub
            End If

            If Me.txt_RdMailPass.Text.Trim = "" Then
                MessageBox.Show("RDメールパスワードは必須です", "必須入力", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Me.txt_RdMailPass.Focus()
                Exit Sub
            End If

            ' A POP port passes if it is blank, "0" or numeric. For example, "abc" is rejected
            ' here and nothing is saved.
            If Not (Me.txt_PopPort.Text.Trim = "" Or Me.txt_PopPort.Text.Trim = "0" Or IsNumeric(Me.txt_PopPort.Text.Trim) = True) Then
                MessageBox.Show("ポートは半角数字で入力してください", "入力エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Me.txt_PopPort.Focus()
                Exit Sub
            End If


            ' This is the last check that can exit. A blank or "0" port becomes 25. A numeric
            ' entry such as "587" is stored through implicit conversion, and anything else warns
            ' and exits before any setting is written.
            If Me.txt_SmtpPort.Text.Trim = "" Or Me.txt_SmtpPort.Text.Trim = "0" Then
                cls_Config.Mail_SmtpPort = 25
            ElseIf IsNumeric(Me.txt_SmtpPort.Text.Trim) = True Then
                cls_Config.Mail_SmtpPort = Me.txt_SmtpPort.Text.Trim
            Else
                MessageBox.Show("ポートは半角数字で入力してください", "入力エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Me.txt_SmtpPort.Focus()
                Exit Sub
            End If

            ' From here on no input is rejected, so the settings are written one after another.
            If Me.rbo_RD.Checked Then
                cls_Config.Mail_Type = 0
            Else
                cls_Config.Mail_Type = 1
            End If
            cls_Config.Mail_From = Me.txt_MailFrom.Text
            cls_Config.Mail_To = Me.txt_MailTo.Text
            cls_Config.Mail_Smtp = Me.txt_Smtp.Text
            cls_Config.Mail_RdMailPass = Me.txt_RdMailPass.Text
            cls_Config.Mail_UserID = Me.txt_UserID.Text
            cls_Config.Mail_MailPass = Me.txt_MailPass.Text
            cls_Config.Mail_Pop = Me.txt_Pop.Text

            ' The POP port was checked before anything was written to cls_Config. A blank or "0"
            ' becomes 110.
            If Me.txt_PopPort.Text.Trim = "" Or Me.txt_PopPort.Text.Trim = "0" Then
                cls_Config.Mail_PopPort = 110
            Else
                cls_Config.Mail_PopPort = Me.txt_PopPort.Text.Trim
            End If

            If Me.chk_Pro.Checked Then
                cls_Config.Mail_Pro = True
            Else
                cls_Config.Mail_Pro = False
            End If

            If Me.chk_Use_SSL.Checked Then
                cls_Config.Mail_Use_SSL = True
            Else
                cls_Config.Mail_Use_SSL = False
            End If


            If Me.rbo_PopBeforeSmtp.Checked Then
                cls_Config.Mail_Smtp_Type = 0
            Else
                cls_Config.Mail_Smtp_Type = 1
            End If
            ' Setting DialogResult to OK tells a caller of ShowDialog that the settings were
            ' saved.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ' The error is shown and then logged under the btn_Save_Click label. The form stays
            ' open, but any fields already assigned before the exception keep their new values.
            MessageBox.Show(ex.Message, "例外エラー発生(btn_Save_Click)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Write_Error("btn_Save_Click", ex.Message)
        End Try
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        ' Only OK writes to cls_Config, so cancelling leaves the stored settings exactly as they
        ' were loaded.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
