' Dialog that closes with DialogResult OK only once the title box holds non-blank text; Cancel
' just closes it.
Imports System.Windows.Forms

Public Class FormChase

#Region "ボタンイベント"

    'キャンセル時
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub

    'OK押下時
    Private Sub btn_Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ok.Click

        '空欄チェック
        If Me.txt_Title.Text.Trim = "" Then
            MessageBox.Show("タイトルは空にできません", "入力エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Me.txt_Title.Focus()
            ' Returning here keeps the dialog open for correction; a title of only spaces also
            ' fails, since the check trims first.
            Return
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()
    End Sub

#End Region

End Class
