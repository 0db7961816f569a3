''' <summary>
''' A picker dialog over the time table grid: on load it scrolls to and selects rows whose title
''' contains Title, then OK or a double-click returns DialogResult.OK and Cancel returns Cancel.
''' </summary>
Public Class FormTimeChange

    ''' <summary>
    ''' Set before showing the form, since Load reads it.
    ''' </summary>
    Public Title As String = ""

    Private Sub btn_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Submit()
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormTimeChange_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        For i As Integer = 0 To dgv_TimeTable.RowCount - 1
            If InStr(CStr(dgv_TimeTable.Rows(i).Cells("clm_Title").Value), Title) > 0 Then
                ' Keeps two rows above the match visible, e.g. match at row 5 shows row 3 first.
                If i > 1 Then dgv_TimeTable.FirstDisplayedScrollingRowIndex = i - 2
                dgv_TimeTable.Rows(i).Selected = True
                ' With several matches, the last one stays current.
                dgv_TimeTable.CurrentCell = dgv_TimeTable("clm_StartTime", i)

            End If
        Next
    End Sub

    Private Sub dgv_TimeTable_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_TimeTable.CellDoubleClick
        Submit()
    End Sub

    Private Sub Submit()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
