' Keeps a form's recording and encoding combo boxes consistent with each other, and saves, updates
' or deletes named presets in a comma-separated settings file that sits next to the executable.
' The rate and encoder-type handlers each change the other combo's selection, so choosing one can
' set off the other's handler. Saving and deleting follow the same order: copy the ".setting" file
' to ".back", delete it, write a new one in Shift-JIS, then reload dv_Setting through
' Read_dv_Setting and refill cmb_Setting. Any exception in those steps ends the handler with no
' message.
Option Strict Off
Option Explicit On
Imports System.Text
Imports System.IO
Imports System.Text.RegularExpressions

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

#Region "EventHandler"

    ''' <summary>
    ''' Enables the bitrate and audio-mode combos on every change, then disables them again only for
    ''' the cases below that need it. Any exception, such as setting SelectedIndex 0 on an empty
    ''' combo, is caught and ignored.
    ''' </summary>
    Private Sub cmb_Vrate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Vrate.SelectedIndexChanged
        Try
            If Not cmb_Vrate Is Nothing AndAlso cmb_Vrate.Items.Count > 0 Then
                cmb_Vbitrate.Enabled = True
                cmb_Amode.Enabled = True
                Select Case cmb_Vrate.Text
                    Case "[TS]"
                        cmb_Vbitrate.Enabled = False
                        cmb_Amode.Enabled = False
                        ' Resets the locked combos to their first entry so that a saved preset
                        ' records index 0 for these fields when the mode is [TS].
                        cmb_Vbitrate.SelectedIndex = 0
                        cmb_Amode.SelectedIndex = 0

                        If Not cmb_Enc_type Is Nothing Then
                            If cmb_Enc_type.Items.Count > 0 AndAlso (cmb_Enc_type.Text = "RE" Or _
                               cmb_Enc_type.Text = "VR") Then
                                ' When the broadcast text contains "アナログ", the broadcast selection
                                ' moves one step: back if it is the last item, otherwise forward.
                                ' For example, with 4 items and index 3 selected it becomes 2;
                                ' with index 1 selected it becomes 2.
                                If InStr(cmb_Broadcast.Text, "アナログ") > 0 Then
                                    If cmb_Broadcast.SelectedIndex + 1 = cmb_Broadcast.Items.Count Then
                                        cmb_Broadcast.SelectedIndex = cmb_Broadcast.SelectedIndex - 1
                                    Else
                                        cmb_Broadcast.SelectedIndex = cmb_Broadcast.SelectedIndex + 1
                                    End If
                                End If

                                ' Picks the first encoder type whose text contains "TS", so "TS1"
                                ' or "TS2" can match if it comes first. Changing the index runs
                                ' cmb_Enc_type_SelectedIndexChanged.
                                For i As Integer = 0 To cmb_Enc_type.Items.Count - 1
                                    If InStr(cmb_Enc_type.Items(i).ToString, "TS") > 0 Then
                                        cmb_Enc_type.SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                            End If
                        End If


                    ' [VR] and [TSE] both move the encoder type to the first "RE" or "VR" entry.
                    ' [TSE] also locks the audio mode at index 0 and leaves the bitrate enabled.
                    Case "[VR]"

                        If Not cmb_Enc_type Is Nothing Then
                            If cmb_Enc_type.Items.Count > 0 Then
                                For i As Integer = 0 To cmb_Enc_type.Items.Count - 1
                                    If cmb_Enc_type.Items(i).ToString = "RE" Or _
                                       cmb_Enc_type.Items(i).ToString = "VR" Then
                                        cmb_Enc_type.SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                            End If

                        End If

                    Case "[TSE]"
                        cmb_Amode.Enabled = False
                        cmb_Amode.SelectedIndex = 0
                        If Not cmb_Enc_type Is Nothing Then
                            If cmb_Enc_type.Items.Count > 0 Then
                                For i As Integer = 0 To cmb_Enc_type.Items.Count - 1
                                    If cmb_Enc_type.Items(i).ToString = "RE" Or _
                                       cmb_Enc_type.Items(i).ToString = "VR" Then
                                        cmb_Enc_type.SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                            End If
                        End If

                End Select
        End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the rate handler from the encoder side and has no Try block, so an exception raised
    ''' here or in a handler it triggers reaches the caller.
    ''' </summary>
    Private Sub cmb_Enc_type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Enc_type.SelectedIndexChanged

        With cmb_Enc_type
            Select Case .Text
                ' A converting encoder type cannot stay on "[TS]", so the rate moves to a
                ' neighbouring entry, using the same last-item rule as the broadcast step. This
                ' runs cmb_Vrate_SelectedIndexChanged with the new rate.
                Case "RE", "VR"
                    '変換ファイル
                    If Not cmb_Vrate Is Nothing Then
                        If cmb_Vrate.Items.Count > 0 AndAlso _
                           cmb_Vrate.Text = "[TS]" Then
                            If cmb_Vrate.SelectedIndex + 1 = cmb_Vrate.Items.Count Then
                                cmb_Vrate.SelectedIndex = cmb_Vrate.SelectedIndex - 1
                            Else
                                cmb_Vrate.SelectedIndex = cmb_Vrate.SelectedIndex + 1
                            End If
                        End If
                    End If
                ' Any TS encoder type forces the rate to "[TS]". The rate handler then locks the
                ' bitrate and audio mode.
                Case "TS", "TS1", "TS2"
                    If Not cmb_Vrate Is Nothing AndAlso cmb_Vrate.Items.Count > 0 Then
                        For i As Integer = 0 To cmb_Vrate.Items.Count - 1
                            If cmb_Vrate.Items(i).ToString = "[TS]" Then
                                cmb_Vrate.SelectedIndex = i
                                Exit For
                            End If
                        Next
                    End If

            End Select
        End With
    End Sub

    ''' <summary>
    ''' Adds a preset when the name was typed (SelectedIndex -1) and updates the selected preset
    ''' otherwise. Both paths build the same 19-field record.
    ''' </summary>
    Private Sub btn_ConfigSetSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ConfigSetSave.Click
        Dim item As String = ""
        Dim f, f_del As String
        f_del = ""
        f = ""

        Try

            If cmb_Setting.Text.Trim = "" Then
                MessageBox.Show("名前を指定してください", "エラー", _
                 MessageBoxButtons.OK, MessageBoxIcon.Warning, _
                 MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' f is the backup path and f_del is the live settings file. Both are named after the
            ' executable and placed in the assembly directory.
            f = ClassMain.GetAssmblyDirecrtory & "\" & Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".back"
            f_del = ClassMain.GetAssmblyDirecrtory & "\" & Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".setting"

            If cmb_Setting.SelectedIndex = -1 Then
                ' Duplicate names are checked only when the text was typed rather than picked from
                ' the list. The match is exact after trimming and replacing commas as when stored.
                If dv_Setting.Count > 0 Then
                    For i As Integer = 0 To dv_Setting.Count - 1
                        If cmb_Setting.Text.Trim.Replace(",", "、") = dv_Setting.Item(i).Item("SET_NAME") Then
                            MessageBox.Show("既に存在します。違う名前を指定してください", "エラー", _
                                      MessageBoxButtons.OK, MessageBoxIcon.Warning, _
                                      MessageBoxDefaultButton.Button1)
                            Exit Sub
                        End If

                    Next

                End If
                ' The live file is backed up and removed before the new one is written. If a later
                ' step throws, the handler exits silently, and the ".back" copy may be the only
                ' copy of the presets.
                If File.Exists(f_del) Then
                    File.Copy(f_del, f, True)
                    File.Delete(f_del)
                End If

                ' Field order: name, then the SelectedIndex of 18 combos. This matches columns 0
                ' to 18 that the delete handler writes back. Commas in the name become "、" so the
                ' name stays a single field. An unselected combo is stored as -1.
                item = item & cmb_Setting.Text.Trim.Replace(",", "、") & ","
                item = item & cmb_Genre.SelectedIndex.ToString & ","
                item = item & cmb_Rec_priority.SelectedIndex.ToString & ","
                item = item & cmb_Auto_delete.SelectedIndex.ToString & ","
                item = item & cmb_Disc.SelectedIndex.ToString & ","
                item = item & cmb_Folder.SelectedIndex.ToString & ","
                item = item & cmb_Vrate.SelectedIndex.ToString & ","
                item = item & cmb_Vbitrate.SelectedIndex.ToString & ","
                item = item & cmb_Amode.SelectedIndex.ToString & ","
                item = item & cmb_Aspect.SelectedIndex.ToString & ","
                item = item & cmb_Dvdr.SelectedIndex.ToString & ","
                item = item & cmb_LVoice.SelectedIndex.ToString & ","
                item = item & cmb_Edge_left.SelectedIndex.ToString & ","
                item = item & cmb_BAutoChapter.SelectedIndex.ToString & ","
                item = item & cmb_MagicChapter.SelectedIndex.ToString & ","
                item = item & cmb_CM_Chapter.SelectedIndex.ToString & ","
                item = item & cmb_BVPerform.SelectedIndex.ToString & ","
                item = item & cmb_BAudioAutoChapter.SelectedIndex.ToString & ","
                item = item & cmb_BDvdAutoChapter.SelectedIndex.ToString

                ' Make_String_Setting builds the whole text that replaces the file from the
                ' current rows and the new record. Adding passes 0 and False, while updating
                ' passes the selected index and True.
                item = Make_String_Setting(dv_Setting, item, 0, False)

                ' FileMode.Create truncates any existing file, and the text is written in
                ' Shift-JIS, the same encoding used by the delete handler.
                Using fs As New FileStream(f_del, FileMode.Create)
                    enc_jis = Encoding.GetEncoding("Shift-JIS")

                    Using sw As New StreamWriter(fs, enc_jis)

                        sw.Write(item)
                    End Using
                End Using
                MessageBox.Show("追加しました", "完了", _
                          MessageBoxButtons.OK, MessageBoxIcon.Information, _
                          MessageBoxDefaultButton.Button1)
            Else

                If File.Exists(f_del) Then
                    File.Copy(f_del, f, True)
                    File.Delete(f_del)
                End If


                item = item & cmb_Setting.Text.Trim.Replace(",", "、") & ","
                item = item & cmb_Genre.SelectedIndex.ToString & ","
                item = item & cmb_Rec_priority.SelectedIndex.ToString & ","
                item = item & cmb_Auto_delete.SelectedIndex.ToString & ","
                item = item & cmb_Disc.SelectedIndex.ToString & ","
                item = item & cmb_Folder.SelectedIndex.ToString & ","
                item = item & cmb_Vrate.SelectedIndex.ToString & ","
                item = item & cmb_Vbitrate.SelectedIndex.ToString & ","
                item = item & cmb_Amode.SelectedIndex.ToString & ","
                item = item & cmb_Aspect.SelectedIndex.ToString & ","
                item = item & cmb_Dvdr.SelectedIndex.ToString & ","
                item = item & cmb_LVoice.SelectedIndex.ToString & ","
                item = item & cmb_Edge_left.SelectedIndex.ToString & ","
                item = item & cmb_BAutoChapter.SelectedIndex.ToString & ","
                item = item & cmb_MagicChapter.SelectedIndex.ToString & ","
                item = item & cmb_CM_Chapter.SelectedIndex.ToString & ","
                item = item & cmb_BVPerform.SelectedIndex.ToString & ","
                item = item & cmb_BAudioAutoChapter.SelectedIndex.ToString & ","
                item = item & cmb_BDvdAutoChapter.SelectedIndex.ToString

                ' The combo position is passed as the row to replace. This relies on combo entries
                ' lining up one to one with dv_Setting rows.
                item = Make_String_Setting(dv_Setting, item, cmb_Setting.SelectedIndex, True)

                Using fs As New FileStream(f_del, FileMode.Create)
                    enc_jis = Encoding.GetEncoding("Shift-JIS")

                    Using sw As New StreamWriter(fs, enc_jis)

                        sw.Write(item)
                    End Using
                End Using
                MessageBox.Show("更新しました", "完了", _
                          MessageBoxButtons.OK, MessageBoxIcon.Information, _
                          MessageBoxDefaultButton.Button1)

            End If

            ' The view and the combo are rebuilt from the file just written, so the list shows
            ' what was actually stored.
            dv_Setting = Nothing
            cmb_Setting.Items.Clear()

            dv_Setting = Read_dv_Setting()

            If Not dv_Setting Is Nothing AndAlso dv_Setting.Count > 0 Then
                For i As Integer = 0 To dv_Setting.Count - 1

                    ' Rows with a blank SET_NAME are not listed. Combo positions then match
                    ' dv_Setting row indexes only while every name is non-blank, and both update
                    ' and delete use the position as the row index.
                    If dv_Setting.Item(i).Item("SET_NAME").ToString.Trim <> "" Then
                        cmb_Setting.Items.Add(dv_Setting.Item(i).Item("SET_NAME"))
                    End If


                Next
                ' Always selects the first preset after reloading, not the one just saved.
                cmb_Setting.SelectedIndex = 0
            End If

        Catch ex As Exception
            ' Swallows any error, including file I/O failures, and shows no message.
            Exit Sub
        End Try


    End Sub

    '設定削除
    Private Sub btn_ConfigSetDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ConfigSetDel.Click
        Dim item As String = ""
        Dim f, f_del As String
        f_del = ""
        f = ""

        Try
            ' Runs only when a preset is selected. If dv_Setting is Nothing, the Count check
            ' throws and the Catch exits silently.
            If cmb_Setting.SelectedIndex >= 0 AndAlso dv_Setting.Count > 0 Then
                f = ClassMain.GetAssmblyDirecrtory & "\" & Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".back"
                f_del = ClassMain.GetAssmblyDirecrtory & "\" & Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".setting"

                ' Same backup step as saving: copy ".setting" to ".back", then delete the live
                ' file before it is rewritten.
                If File.Exists(f_del) Then
                    File.Copy(f_del, f, True)
                    File.Delete(f_del)
                End If

                ' Writes back every row except the one at the selected combo index. For example,
                ' with rows 0, 1 and 2 and index 1 selected, rows 0 and 2 are written. If the only
                ' row is deleted, an empty file is written.
                For i As Integer = 0 To dv_Setting.Count - 1
                    If i <> cmb_Setting.SelectedIndex Then
                        item = item & dv_Setting.Item(i).Item(0) & ","
                        item = item & dv_Setting.Item(i).Item(1) & ","
                        item = item & dv_Setting.Item(i).Item(2) & ","
                        item = item & dv_Setting.Item(i).Item(3) & ","
                        item = item & dv_Setting.Item(i).Item(4) & ","
                        item = item & dv_Setting.Item(i).Item(5) & ","
                        item = item & dv_Setting.Item(i).Item(6) & ","
                        item = item & dv_Setting.Item(i).Item(7) & ","
                        item = item & dv_Setting.Item(i).Item(8) & ","
                        item = item & dv_Setting.Item(i).Item(9) & ","
                        item = item & dv_Setting.Item(i).Item(10) & ","
                        item = item & dv_Setting.Item(i).Item(11) & ","
                        item = item & dv_Setting.Item(i).Item(12) & ","
                        item = item & dv_Setting.Item(i).Item(13) & ","
                        item = item & dv_Setting.Item(i).Item(14) & ","
                        item = item & dv_Setting.Item(i).Item(15) & ","
                        item = item & dv_Setting.Item(i).Item(16) & ","
                        item = item & dv_Setting.Item(i).Item(17) & ","
                        ' Columns are read by position 0 to 18, and each kept row ends with CRLF,
                        ' giving one preset per line.
                        item = item & dv_Setting.Item(i).Item(18) & vbCrLf
                    End If
                Next

                Using fs As New FileStream(f_del, FileMode.Create)
                    enc_jis = Encoding.GetEncoding("Shift-JIS")

                    Using sw As New StreamWriter(fs, enc_jis)

                        sw.Write(item)
                    End Using
                End Using

                MessageBox.Show("削除しました", "完了", _
                          MessageBoxButtons.OK, MessageBoxIcon.Information, _
                          MessageBoxDefaultButton.Button1)

                ' Reloads and refills the combo exactly as the save handler does, selecting the
                ' first remaining preset if any are left.
                dv_Setting = Nothing
                cmb_Setting.Items.Clear()

                dv_Setting = Read_dv_Setting()

                If Not dv_Setting Is Nothing AndAlso dv_Setting.Count > 0 Then
                    For i As Integer = 0 To dv_Setting.Count - 1

                        If dv_Setting.Item(i).Item("SET_NAME").ToString.Trim <> "" Then
                            cmb_Setting.Items.Add(dv_Setting.Item(i).Item("SET_NAME"))
                        End If


                    Next
                    cmb_Setting.SelectedIndex = 0
                End If

            End If
        Catch ex As Exception
            ' Any failure ends the handler without a message, and the ".back" copy keeps the
            ' presets as they were before the delete.
            Exit Sub
        End Try
    End Sub

#End Region

End Class
