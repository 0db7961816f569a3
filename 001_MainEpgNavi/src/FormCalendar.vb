''' <summary>
''' Closes the dialog; only the OK button reports DialogResult.OK.
''' </summary>
Public Class FormCalendar

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        ' Leaves DialogResult unset, so the caller does not receive OK from this button.
        Me.Close()
    End Sub

    Private Sub btn_Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ok.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
