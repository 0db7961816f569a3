''' <summary>
''' Channel edit dialog that closes with DialogResult.OK only once a non-blank channel name is
''' entered; cancel closes without setting a result.
''' </summary>
Public Class FormChannelEdit

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub

    Private Sub btn_Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ok.Click
        Try
            'チャンネル名は必須なので、未入力の場合はメッセージを表示し、クローズしない
            If Me.txt_ChannelName.Text.Trim = "" Then
                MessageBox.Show("チャンネル名は空にできません", "入力エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                ' The dialog stays open with focus on the name box so the user can correct it.
                Me.txt_ChannelName.Focus()
                Exit Sub
            End If

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

End Class
