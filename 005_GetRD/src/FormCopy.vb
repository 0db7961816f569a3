''' <summary>
''' Modal dialog that asks for a file name and closes with OK only when the name is not blank and
''' has none of the rejected characters. Cancel always closes it with Cancel.
''' </summary>
Public Class FormCopy

    Private Sub FormCopy_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' Because of Trim, a name made only of spaces counts as empty.
        If txt_FileName.Text.Trim = "" Then
            MessageBox.Show("ファイル名は空にできません", "入力エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            txt_FileName.Focus()
            Exit Sub
        End If

        ' InStr returns 0 when the character is absent, so any result above 0 means it was found.
        ' The dot is rejected too, so "report.txt" is refused.
        If (InStr(txt_FileName.Text, "\") > 0 Or InStr(txt_FileName.Text, ".") > 0 Or _
        InStr(txt_FileName.Text, "/") > 0 Or InStr(txt_FileName.Text, "*") > 0 Or _
        InStr(txt_FileName.Text, "?") > 0 Or InStr(txt_FileName.Text, """") > 0 Or _
        InStr(txt_FileName.Text, "<") > 0 Or InStr(txt_FileName.Text, ">") > 0 Or _
        InStr(txt_FileName.Text, "|") > 0) Then
            MessageBox.Show("禁止文字列があります", "入力エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            txt_FileName.Focus()
            Exit Sub
        End If

        ' Setting DialogResult lets the code that called ShowDialog read OK.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
