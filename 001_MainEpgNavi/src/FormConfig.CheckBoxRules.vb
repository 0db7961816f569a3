Partial Public Class FormConfig
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' The balloons of this window pop up only while the tooltip setting is ticked.
    ''' </summary>
    Private Sub ToolTip1_Popup(ByVal sender As Object, ByVal e As PopupEventArgs) Handles ToolTip1.Popup
        e.Cancel = Not chk_ToolTip.Checked
    End Sub

    Private Sub pb_Help1_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles pb_Help1.MouseLeave
        ToolTip1.Hide(pb_Help1)
    End Sub

    ''' <summary>
    ''' The line break applies only to a shown channel number, and inertia only to grab scrolling.
    ''' </summary>
    Private Sub chk_ChannelLabel_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_ChannelLabel.CheckedChanged
        chk_ChannelLabelBR.Enabled = chk_ChannelLabel.Checked
    End Sub

    Private Sub chk_Scroll_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Scroll.CheckedChanged
        chk_ScrollInertia.Enabled = chk_Scroll.Checked
    End Sub

    ''' <summary>
    ''' The window lives in the task bar, the tray or both: the last of the two cannot be unticked.
    ''' </summary>
    Private Sub chk_TaskBar_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_TaskBar.CheckedChanged, chk_TaskTray.CheckedChanged
        If Not chk_TaskBar.Checked And Not chk_TaskTray.Checked Then CType(sender, CheckBox).Checked = True
    End Sub

    ''' <summary>
    ''' Shows the sub-genres of the selected main genre; btn_OK clears the filter before saving.
    ''' </summary>
    Private Sub dgv_GenreColor_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgv_GenreColor.SelectionChanged
        Try
            If dgv_GenreColor.SelectedRows.Count > 0 Then
                dv_Genre_Sub.RowFilter = "GENRE_MAIN ='" & Replace(dgv_GenreColor.SelectedRows(0).Cells("GENRE_MAIN").Value.ToString, "'", "''") & "'"
            End If
        Catch ex As Exception
            ClassMain.Write_Error("dgv_GenreColor_SelectionChanged", ex.Message)
        End Try
    End Sub

End Class
