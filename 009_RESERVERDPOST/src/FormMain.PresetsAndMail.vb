' Manages the saved recording presets, the recorder-settings fetch, the reservation mail, the mail
' settings and batch registration from a reservation list. Presets are kept as comma-separated
' lines in a Shift-JIS ".setting" file next to the executable. They are loaded into dv_Setting and
' listed in cmb_Setting, whose index is used directly as a dv_Setting row index. Picking a preset
' pushes each stored value through ComboDefault into the matching option combo. Mail sending reads
' cls_Config, which btn_MailAdd_Click refreshes from ClassMain.cls_Config after writing it to
' ".config". Batch registration calls Get_RD and then the model-specific Post_Regist routine for
' each checked row.
Imports System.Net
Imports System.Net.Mail
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Xml.Serialization

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

#Region "グローバル変数"
#End Region

#Region "設定削除"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     設定削除 </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">引数</param>
    ''' <remarks></remarks>
    ''' <history>
    ''' 	2011/03/03	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Private Sub btn_ConfigSetDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ConfigSetDel.Click
        ' The preset file is not edited in place: it is rebuilt from every dv_Setting row except
        ' the selected one, then read back to refresh the list.
        Try
            Dim wk_line As String = ""
            Dim FilePath_m As String = ""
            Dim FilePath_s As String = ""
            Dim i As Int32
            ' With nothing selected (index -1) or no preset rows, the handler does nothing and
            ' shows no message.
            If cmb_Setting.SelectedIndex >= 0 _
                    AndAlso dv_Setting.Count > 0 Then
                ' Both paths come from the executable's folder and base name, so App.exe gives
                ' App.back and App.setting side by side.
                FilePath_s = ClassMain.GetAssmblyDirecrtory() & "\" & System.IO.Path.GetFileNameWithoutExtension(System.Windows.Forms.Application.ExecutablePath) & ".back"
                FilePath_m = ClassMain.GetAssmblyDirecrtory() & "\" & System.IO.Path.GetFileNameWithoutExtension(System.Windows.Forms.Application.ExecutablePath) & ".setting"
                If System.IO.File.Exists(FilePath_m) = True Then
                    ' The copy overwrites the previous backup, so App.back only ever holds the
                    ' file as it was before the latest delete.
                    System.IO.File.Copy(FilePath_m, FilePath_s, True)
                    System.IO.File.Delete(FilePath_m)
                End If
                ' Each kept row becomes one CRLF-terminated line of 19 comma-separated fields,
                ' numbered 0 to 18. With three presets and index 1 selected, only rows 0 and 2 are
                ' written. Deleting the only preset leaves wk_line empty, so an empty file is
                ' created.
                For i = 0 To dv_Setting.Count - 1
                    If i <> cmb_Setting.SelectedIndex Then
                        ' Columns are written in position order. The trailing notes name the combo
                        ' that each column later feeds in cmb_Setting_SelectedIndexChanged.
                        wk_line &= dv_Setting(i).Item(0) & ","  'cmb_Setting
                        wk_line &= dv_Setting(i).Item(1) & ","  'cmb_Genre
                        wk_line &= dv_Setting(i).Item(2) & ","  'cmb_Rec_priority
                        wk_line &= dv_Setting(i).Item(3) & ","  'cmb_Auto_delete
                        wk_line &= dv_Setting(i).Item(4) & ","  'cmb_Disc
                        wk_line &= dv_Setting(i).Item(5) & ","  'cmb_Folder
                        wk_line &= dv_Setting(i).Item(6) & ","  'cmb_Vrate
                        wk_line &= dv_Setting(i).Item(7) & ","  'cmb_Vbitrate
                        wk_line &= dv_Setting(i).Item(8) & ","  'cmb_Amode
                        wk_line &= dv_Setting(i).Item(9) & ","  'cmb_Aspect
                        wk_line &= dv_Setting(i).Item(10) & "," 'cmb_Dvdr
                        wk_line &= dv_Setting(i).Item(11) & "," 'cmb_LVoice
                        wk_line &= dv_Setting(i).Item(12) & "," 'cmb_Edge_left
                        wk_line &= dv_Setting(i).Item(13) & "," 'cmb_BAutoChapter
                        wk_line &= dv_Setting(i).Item(14) & "," 'cmb_MagicChapter
                        wk_line &= dv_Setting(i).Item(15) & "," 'cmb_CM_Chapter
                        wk_line &= dv_Setting(i).Item(16) & "," 'cmb_BVPerform
                        wk_line &= dv_Setting(i).Item(17) & "," 'cmb_BAudioAutoChapter
                        wk_line &= dv_Setting(i).Item(18) & vbCrLf 'cmb_BDvdAutoChapter
                    End If
                Next i
                'ファイル書き込み
                Using fs As New System.IO.FileStream(FilePath_m, IO.FileMode.Create)
                    ' enc_jis is a form-level field and is reassigned here, so the file is always
                    ' written in Shift-JIS.
                    enc_jis = System.Text.Encoding.GetEncoding("Shift-JIS")
                    Using sw As New System.IO.StreamWriter(fs, enc_jis)
                        sw.Write(wk_line)
                    End Using
                End Using
                MessageBox.Show("削除しました", "完了", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                ' The old view is dropped and the combo cleared before reloading, so the list
                ' reflects only what the rewritten file now holds.
                dv_Setting = Nothing
                '読み込み
                cmb_Setting.Items.Clear()
                dv_Setting = Read_dv_Setting()
                If dv_Setting.Count > 0 Then
                    For i = 0 To dv_Setting.Count - 1
                        ' Rows with a blank SET_NAME are loaded into dv_Setting but not listed. A
                        ' combo index then matches a dv_Setting row only while no earlier row is
                        ' blank.
                        If dv_Setting.Item(i).Item("SET_NAME").ToString.Trim <> "" Then
                            cmb_Setting.Items.Add(dv_Setting.Item(i).Item("SET_NAME"))
                        End If
                    Next i
                    ' Setting index 0 raises SelectedIndexChanged, which applies the first
                    ' remaining preset to the option combos. If no rows remain, the combos keep
                    ' their last values.
                    cmb_Setting.SelectedIndex = 0
                End If
            End If
        Catch ex As Exception
            ' Errors are only logged, with no message to the user. If the failure happens after
            ' the delete, App.back still holds the previous contents.
            ClassMain.Write_Error("btn_ConfigSetDel_Click", ex.Message)
        End Try
    End Sub

#End Region

#Region "設定をRDから取得"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     RDから取得 </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">引数</param>
    ''' <remarks></remarks>
    ''' <history>
    ''' 	2011/03/04	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Private Sub btn_GetRD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_GetRD.Click
        ' Get_RD reports success through the shared Get_Flag field, which is read immediately
        ' afterwards. Save_Combo runs before Load_Combo, so the list is reloaded from what was
        ' just saved.
        Get_RD(True)
        If Get_Flag = True Then
            Save_Combo()
            MessageBox.Show("正常に取得されました", "保存完了", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Load_Combo()
        Else
            ' A failure is reported only when ary_Channel_list is empty; any other failure returns
            ' silently.
            If ary_Channel_list.Count = 0 Then
                MessageBox.Show("RD情報の取得に失敗しました" & vbCrLf & "設定がおかしいか、まだこの機種に対応していません", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
        End If
    End Sub
#End Region

#Region "送信アドレス選択"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     送信アドレス選択  </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">引数</param>
    ''' <remarks></remarks>
    ''' <history>
    '''     2011/05/02	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Private Sub btn_Mail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Mail.Click
        ' The button caption doubles as the open/closed state of the mail panel. Heights are
        ' scaled by DPI; with DPI 1.5 the form switches between 660 and 855 pixels.
        If btn_Mail.Text = "閉じる" Then
            Me.Height = CInt(440 * DPI)
            btn_Mail.Text = "メール送信モード"
        Else
            Me.Height = CInt(570 * DPI)
            btn_Mail.Text = "閉じる"
        End If
    End Sub
#End Region

#Region "メール送信"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     メール送信 </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">引数</param>
    ''' <remarks></remarks>
    ''' <history>
    ''' 	2011/05/02	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Private Sub btn_MailSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_MailSend.Click
        ' Both addresses are checked before any SMTP object is used, and either one being blank
        ' stops the send with an error message.
        If cmb_MailTo.Text.Trim = "" Then
            MessageBox.Show("送信先メールアドレスがありません", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        If cls_Config.Mail_From.Trim = "" Then
            MessageBox.Show("送信元メールアドレスがありません", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        Dim smtp As New SmtpClient()
        ' Code page 932 (Shift-JIS) is used for both the subject and the plain-text body view.
        Dim set_encoding As Encoding = System.Text.Encoding.GetEncoding(932)
        Try
            ' The To text is passed exactly as typed. A malformed address makes MailMessage throw,
            ' and the Catch below reports it.
            Dim message As MailMessage = New MailMessage(cls_Config.Mail_From, cmb_MailTo.Text)
            ' Now() is turned into text in the current culture, so each subject carries the send
            ' date and time.
            message.Subject = "メール録画予約 " & Now()
            message.SubjectEncoding = set_encoding
            Dim Body As AlternateView = AlternateView.CreateAlternateViewFromString(txt_MailBody.Text, set_encoding, "text/plain")
            ' Quoted-printable leaves the ASCII command as it is and carries the Shift-JIS title
            ' intact (Mono's 7bit writer turns every byte above 127 into "?").
            Body.TransferEncoding = System.Net.Mime.TransferEncoding.QuotedPrintable
            message.AlternateViews.Add(Body)
            ' The port is overridden only when the configured text is numeric; otherwise
            ' SmtpClient keeps its default port.
            smtp.Host = cls_Config.Mail_Smtp
            '送信（SMTP）サーバーポート指定の場合
            If IsNumeric(cls_Config.Mail_SmtpPort) = True Then
                smtp.Port = CInt(cls_Config.Mail_SmtpPort)
            End If
            ' When Mail_Pro is set, type 0 runs PopBeforeSMTP and sets no SMTP credentials. Any
            ' other type sends the user ID and password and applies the SSL flag.
            If cls_Config.Mail_Pro = True Then
                If cls_Config.Mail_Smtp_Type = 0 Then
                    PopBeforeSMTP()
                Else
                    smtp.Credentials = New NetworkCredential(cls_Config.Mail_UserID, cls_Config.Mail_MailPass)
                    smtp.EnableSsl = cls_Config.Mail_Use_SSL
                End If
            End If
            ' The timeout is in milliseconds, so 100000 allows 100 seconds for the send.
            smtp.Timeout = 100000
            smtp.Send(message)
            ' The message is disposed only on success, before the confirmation appears. The form
            ' then closes.
            message.Dispose()
            MessageBox.Show("送信しました", "送信成功", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Me.Close()
        Catch ex As Exception
            ' The exception text is shown to the user and also logged, so the form stays open for
            ' another try.
            MessageBox.Show(ex.Message, "送信エラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ClassMain.Write_Error("btn_MailSend_Click", ex.Message)
        End Try
    End Sub
#End Region

#Region "メール設定"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     メール設定 </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">引数</param>
    ''' <remarks></remarks>
    ''' <history>
    ''' 	2011/05/02	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Private Sub btn_MailAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_MailAdd.Click
        ' FileName is a form-level field and is overwritten here with the App.config path.
        Dim frm_config As New FormConfigMail
        Dim mySerializer As XmlSerializer
        Dim wk_bl As Boolean = False
        FileName = ClassMain.GetAssmblyDirecrtory() & "\" & System.IO.Path.GetFileNameWithoutExtension(System.Windows.Forms.Application.ExecutablePath) & ".config"
        Try
            ' The settings file is touched only when the dialog returns OK. It is serialized from
            ' ClassMain.cls_Config, not from the form's own cls_Config.
            If frm_config.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If System.IO.File.Exists(FileName) Then
                    System.IO.File.Delete(FileName)
                End If
                mySerializer = New XmlSerializer(GetType(ClassConfig))
                Using myFileStream As New System.IO.FileStream(FileName, IO.FileMode.Create)
                    mySerializer.Serialize(myFileStream, ClassMain.cls_Config)
                End Using
                ' The form's cls_Config then refers to ClassMain.cls_Config, so the later send
                ' uses the settings just saved.
                cls_Config = ClassMain.cls_Config
                'コンボクリア
                If cls_Config.Mail_To <> "" Then
                    cmb_MailTo.Items.Clear()
                    Dim Line() As String = cls_Config.Mail_To.Split(CChar(vbLf))
                    Dim lineStr As String = ""
                    For Each lineStr In Line
                        cmb_MailTo.Items.Add(lineStr)
                    Next
                    cmb_MailTo.SelectedIndex = 0
                End If
                MessageBox.Show("正常に保存されました", "保存完了", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            ClassMain.Write_Error("btn_MailAdd_Click", ex.Message)
        Finally
            ' The dialog is disposed in Finally whether saving succeeded or threw.
            frm_config.Dispose()
        End Try
    End Sub
#End Region

#Region "予約リスト"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     予約リスト </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">引数</param>
    ''' <remarks></remarks>
    ''' <history>
    '''     2011/12/30	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Private Sub btn_ReserveList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ReserveList.Click
        ' Registers each checked row of the reservation list on the recorder, one row at a time.
        Dim frm_Reserve_List As New FormReserveList
        Dim wk_post As String = ""
        Dim wk_TV_Num As String = ""
        Dim wk_id As String = ""
        Dim i As Integer
        Dim ResevedFilepath As String
        Try
            ' Only a Yes result from the list dialog starts registration; any other result just
            ' disposes the dialog.
            If frm_Reserve_List.ShowDialog() = Windows.Forms.DialogResult.Yes Then
                'データグリッドは0件じゃないか
                If frm_Reserve_List.dgv_ReserveList.RowCount > 0 Then
                    Cursor.Current = Cursors.WaitCursor
                    For i = 0 To frm_Reserve_List.dgv_ReserveList.RowCount - 1
                        ' Moving CurrentCell to column 0 of each processed row keeps the grid's
                        ' selection on the row being sent.
                        frm_Reserve_List.dgv_ReserveList.CurrentCell = frm_Reserve_List.dgv_ReserveList(0, i)
                        '予約実行済かチェック
                        '未登録かチェック
                        If frm_Reserve_List.dgv_ReserveList.Item(26, i).Value <> "" Then
                            '予約済
                            If frm_Reserve_List.dgv_ReserveList.Item(0, i).Value = True Then
                                ' Get_RD(False) is called again for every checked row, immediately
                                ' before that row is posted.
                                Get_RD(False)
                                ' Model 0 uses the *1 routines, and models 1 and 2 use the *2
                                ' routines. Any other model posts nothing but still waits three
                                ' seconds.
                                Select Case cls_Config.RD_Model
                                    Case 0 'D入力末尾
                                        '日付・時間チェックのため一端バラスコードを通して、戻す。
                                        Post_Regist1(frm_Reserve_List.dgv_ReserveList.Item(26, i).Value, True)
                                    Case 1, 2 'B入力末尾
                                        Post_Regist2(frm_Reserve_List.dgv_ReserveList.Item(26, i).Value, True)
                                End Select
                                ' The three-second pause blocks the UI thread, so ten checked rows
                                ' take at least thirty seconds.
                                Threading.Thread.Sleep(3000)
                            End If
                        Else
                            '未予約
                            If frm_Reserve_List.dgv_ReserveList.Item(0, i).Value = True Then
                                Get_RD(False)
                                Select Case cls_Config.RD_Model
                                    Case 0 'D入力末尾
                                        '日付・時間チェックのため一端バラスコードを通して、戻す。
                                        Make_Post_Data1_List(wk_post, frm_Reserve_List.dgv_ReserveList.Item(10, i).Value, frm_Reserve_List.dgv_ReserveList.Item(2, i).Value, frm_Reserve_List.dgv_ReserveList.Item(3, i).Value, frm_Reserve_List.dgv_ReserveList.Item(4, i).Value, frm_Reserve_List.dgv_ReserveList.Item(5, i).Value, "")
                                        Post_Regist1(wk_post, True)
                                    Case 1, 2 'B入力末尾
                                        '日付・時間チェックのため一端バラスコードを通して、戻す。
                                        Make_Post_Data2_List(wk_post, frm_Reserve_List.dgv_ReserveList.Item(10, i).Value, frm_Reserve_List.dgv_ReserveList.Item(2, i).Value, frm_Reserve_List.dgv_ReserveList.Item(3, i).Value, frm_Reserve_List.dgv_ReserveList.Item(4, i).Value, frm_Reserve_List.dgv_ReserveList.Item(5, i).Value, "")
                                        Post_Regist2(wk_post, True)
                                End Select
                                Threading.Thread.Sleep(3000)
                            End If
                        End If
                    Next i
                    ' After the loop, App.reget is replaced with RD_Config in code page 932. When
                    ' RD_Config is empty, the file is left empty.
                    ResevedFilepath = ClassMain.GetAssmblyDirecrtory() & "\" & System.IO.Path.GetFileNameWithoutExtension(System.Windows.Forms.Application.ExecutablePath) & ".reget"
                    If System.IO.File.Exists(ResevedFilepath) Then
                        System.IO.File.Delete(ResevedFilepath)
                    End If
                    Using sw As New System.IO.StreamWriter(ResevedFilepath, False, System.Text.Encoding.GetEncoding(932))
                        If cls_Config.RD_Config <> "" Then
                            sw.Write(cls_Config.RD_Config)
                        End If
                    End Using
                End If
                ' The success message also appears when the grid had no rows and nothing was sent.
                MessageBox.Show("正常に登録されました", "完了", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
            frm_Reserve_List.Dispose()
        Catch ex As Exception
            ClassMain.Write_Error("btn_ReserveList_Click", ex.Message)
        Finally
            ' The wait cursor is reset in Finally, so an exception in the loop does not leave it
            ' showing.
            Cursor.Current = Cursors.Default
        End Try
    End Sub
#End Region

#Region "設定選択変更"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     設定選択変更 </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">引数</param>
    ''' <remarks></remarks>
    ''' <history>
    ''' 	2011/02/26	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Private Sub cmb_Setting_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Setting.SelectedIndexChanged
        Dim i As Integer
        Try
            ' The third condition keeps the combo index inside dv_Setting. This matters because
            ' the combo can list fewer entries than dv_Setting has rows.
            If cmb_Setting.SelectedIndex >= 0 _
                    AndAlso dv_Setting.Count > 0 _
                    AndAlso cmb_Setting.SelectedIndex <= dv_Setting.Count - 1 Then

                ' Each option combo is set only if it has items. ComboDefault turns the stored
                ' column value into an index. An index out of range makes SelectedIndex throw,
                ' which skips every later combo.
                If cmb_Genre.Items.Count > 0 Then
                    i = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex).Item("cmb_Genre"))
                    cmb_Genre.SelectedIndex = i
                End If
                If cmb_Rec_priority.Items.Count > 0 Then
                    i = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex).Item("cmb_Rec_priority"))
                    cmb_Rec_priority.SelectedIndex = i
                End If
                If cmb_Auto_delete.Items.Count > 0 Then
                    i = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex).Item("cmb_Auto_delete"))
                    cmb_Auto_delete.SelectedIndex = i
                End If
                If cmb_Disc.Items.Count > 0 Then
                    i = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex).Item("cmb_Disc"))
                    cmb_Disc.SelectedIndex = i
                End If
                If cmb_Folder.Items.Count > 0 Then
                    i = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex).Item("cmb_Folder"))
                    cmb_Folder.SelectedIndex = i
                End If
                If cmb_Vrate.Items.Count > 0 Then
                    i = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex).Item("cmb_Vrate"))
                    cmb_Vrate.SelectedIndex = i
                End If
                If cmb_Vbitrate.Items.Count > 0 Then
                    i = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex).Item("cmb_Vbitrate"))
                    cmb_Vbitrate.SelectedIndex = i
                End If
                If cmb_Amode.Items.Count > 0 Then
                    i = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex).Item("cmb_Amode"))
                    cmb_Amode.SelectedIndex = i
                End If
                If cmb_Aspect.Items.Count > 0 Then
                    i = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex).Item("cmb_Aspect"))
                    cmb_Aspect.SelectedIndex = i
                End If
                If cmb_Dvdr.Items.Count > 0 Then
                    i = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex).Item("cmb_Dvdr"))
                    cmb_Dvdr.SelectedIndex = i
                End If
                If cmb_LVoice.Items.Count > 0 Then
                    i = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex).Item("cmb_LVoice"))
                    cmb_LVoice.SelectedIndex = i
                End If
                If cmb_Edge_left.Items.Count > 0 Then
                    i = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex).Item("cmb_Edge_left"))
                    cmb_Edge_left.SelectedIndex = i
                End If
                If cmb_BAutoChapter.Items.Count > 0 Then
                    i = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex).Item("cmb_BAutoChapter"))
                    cmb_BAutoChapter.SelectedIndex = i
                End If
                If cmb_MagicChapter.Items.Count > 0 Then
                    i = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex).Item("cmb_MagicChapter"))
                    cmb_MagicChapter.SelectedIndex = i
                End If
                If cmb_CM_Chapter.Items.Count > 0 Then
                    i = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex).Item("cmb_CM_Chapter"))
                    cmb_CM_Chapter.SelectedIndex = i
                End If
                If cmb_BVPerform.Items.Count > 0 Then
                    i = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex).Item("cmb_BVPerform"))
                    cmb_BVPerform.SelectedIndex = i
                End If
                If cmb_BAudioAutoChapter.Items.Count > 0 Then
                    i = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex).Item("cmb_BAudioAutoChapter"))
                    cmb_BAudioAutoChapter.SelectedIndex = i
                End If
                If cmb_BDvdAutoChapter.Items.Count > 0 Then
                    i = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex).Item("cmb_BDvdAutoChapter"))
                    cmb_BDvdAutoChapter.SelectedIndex = i
                End If
            End If
        Catch ex As Exception
            ' A failure part way through leaves the earlier combos already changed and the later
            ' ones unchanged; the error is only logged.
            ClassMain.Write_Error("cmb_Setting_SelectedIndexChanged", ex.Message)
        End Try
    End Sub
#End Region

End Class
