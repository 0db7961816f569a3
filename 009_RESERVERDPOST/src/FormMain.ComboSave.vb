' Loads, shows and saves the option lists behind the form's combo boxes, and handles the register,
' settings-dialog and named-preset buttons. Lists are filled from a StreamReader block that ends
' at a line reading ");". Make_ComboArray then copies a list into a ComboBox, and Save_Combo
' writes all lists back as name=value text to ComboPath. The register button builds post data for
' the model in cls_Config.RD_Model and then writes cls_Config.RD_Config to a .reget file beside
' the executable. The preset button stores the selected indexes of eighteen combo boxes as one
' comma-separated record, rewrites the .setting file after copying it to .back, and reloads
' dv_Setting and cmb_Setting from it.
Imports System.IO
Imports System.Text

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

#Region " 変数の定義 "

#End Region

#Region " ■コンボボックス保存 "
    '**************************************************************************
    ' 機能　：コンボボックスに表示する値の内容をファイルに保存する
    ' 戻り値：なし
    ' 備　考：なし
    '**************************************************************************
    Private Sub Save_Combo()

        ' Collects every list into one string; it is built in full before the file is touched, so
        ' an exception while building leaves the previous file in place.
        Dim SaveText As String = ""

        ' Except the close and clear buttons, every method in this class catches exceptions and
        ' logs them through ClassMain.Write_Error instead of rethrowing, so callers never see a
        ' failure.
        Try
            '※ArrayListの内容をコンマ区切りの文字列にする
            If ary_Date1.Count > 0 Then
                ' Each list adds a "name=" key only when it has items, so an empty list leaves no
                ' key in the file. Nothing is inserted between sections, so any separator between
                ' one key's data and the next key must come from what ArrayToString returns.
                SaveText += "ary_Date1=" + ArrayToString(ary_Date1)
            End If

            If ary_Enc_type.Count > 0 Then
                SaveText += "ary_Enc_type=" + ArrayToString(ary_Enc_type)
            End If

            If ary_Broadcast.Count > 0 Then
                SaveText += "ary_Broadcast=" + ArrayToString(ary_Broadcast)
            End If

            If ary_Channel_list.Count > 0 Then
                SaveText += "ary_Channel_list=" + ArrayToString(ary_Channel_list)
            End If

            If ary_Genre.Count > 0 Then
                SaveText += "ary_Genre=" + ArrayToString(ary_Genre)
            End If

            If ary_Rec_priority.Count > 0 Then
                SaveText += "ary_Rec_priority=" + ArrayToString(ary_Rec_priority)
            End If

            If ary_Auto_delete.Count > 0 Then
                SaveText += "ary_Auto_delete=" + ArrayToString(ary_Auto_delete)
            End If

            If ary_Disc.Count > 0 Then
                SaveText += "ary_Disc=" + ArrayToString(ary_Disc)
            End If

            If ary_Folder.Count > 0 Then
                SaveText += "ary_Folder=" + ArrayToString(ary_Folder)
            End If

            If ary_Vrate.Count > 0 Then
                SaveText += "ary_Vrate=" + ArrayToString(ary_Vrate)
            End If

            If ary_Vbitrate.Count > 0 Then
                SaveText += "ary_Vbitrate=" + ArrayToString(ary_Vbitrate)
            End If

            If ary_Amode.Count > 0 Then
                SaveText += "ary_Amode=" + ArrayToString(ary_Amode)
            End If

            If ary_Aspect.Count > 0 Then
                SaveText += "ary_Aspect=" + ArrayToString(ary_Aspect)
            End If

            If ary_Dvdr.Count > 0 Then
                SaveText += "ary_Dvdr=" + ArrayToString(ary_Dvdr)
            End If

            If ary_LVoice.Count > 0 Then
                SaveText += "ary_LVoice=" + ArrayToString(ary_LVoice)
            End If

            If ary_Edge_left.Count > 0 Then
                SaveText += "ary_Edge_left=" + ArrayToString(ary_Edge_left)
            End If

            If ary_BAutoChapter.Count > 0 Then
                SaveText += "ary_BAutoChapter=" + ArrayToString(ary_BAutoChapter)
            End If

            If ary_MagicChapter.Count > 0 Then
                SaveText += "ary_MagicChapter=" + ArrayToString(ary_MagicChapter)
            End If

            If ary_CM_Chapter.Count > 0 Then
                SaveText += "ary_CM_Chapter=" + ArrayToString(ary_CM_Chapter)
            End If

            If ary_BVPerform.Count > 0 Then
                SaveText += "ary_BVPerform=" + ArrayToString(ary_BVPerform)
            End If

            If ary_BAudioAutoChapter.Count > 0 Then
                SaveText += "ary_BAudioAutoChapter=" + ArrayToString(ary_BAudioAutoChapter)
            End If

            If ary_BDvdAutoChapter.Count > 0 Then
                SaveText += "ary_BDvdAutoChapter=" + ArrayToString(ary_BDvdAutoChapter)
            End If

            ' The _value lists follow in the same order as the display lists above, one key per
            ' list.
            If ary_Date1_value.Count > 0 Then
                SaveText += "ary_Date1_value=" + ArrayToString(ary_Date1_value)
            End If

            If ary_Enc_type_value.Count > 0 Then
                SaveText += "ary_Enc_type_value=" + ArrayToString(ary_Enc_type_value)
            End If

            If ary_Broadcast_value.Count > 0 Then
                SaveText += "ary_Broadcast_value=" + ArrayToString(ary_Broadcast_value)
            End If

            If ary_Channel_list_value.Count > 0 Then
                SaveText += "ary_Channel_list_value=" + ArrayToString(ary_Channel_list_value)
            End If

            If ary_Genre_value.Count > 0 Then
                SaveText += "ary_Genre_value=" + ArrayToString(ary_Genre_value)
            End If

            If ary_Rec_priority_value.Count > 0 Then
                SaveText += "ary_Rec_priority_value=" + ArrayToString(ary_Rec_priority_value)
            End If

            If ary_Auto_delete_value.Count > 0 Then
                SaveText += "ary_Auto_delete_value=" + ArrayToString(ary_Auto_delete_value)
            End If

            If ary_Disc_value.Count > 0 Then
                SaveText += "ary_Disc_value=" + ArrayToString(ary_Disc_value)
            End If

            If ary_Folder_value.Count > 0 Then
                SaveText += "ary_Folder_value=" + ArrayToString(ary_Folder_value)
            End If

            If ary_Vrate_value.Count > 0 Then
                SaveText += "ary_Vrate_value=" + ArrayToString(ary_Vrate_value)
            End If

            If ary_Vbitrate_value.Count > 0 Then
                SaveText += "ary_Vbitrate_value=" + ArrayToString(ary_Vbitrate_value)
            End If

            If ary_Amode_value.Count > 0 Then
                SaveText += "ary_Amode_value=" + ArrayToString(ary_Amode_value)
            End If

            If ary_Aspect_value.Count > 0 Then
                SaveText += "ary_Aspect_value=" + ArrayToString(ary_Aspect_value)
            End If

            If ary_Dvdr_value.Count > 0 Then
                SaveText += "ary_Dvdr_value=" + ArrayToString(ary_Dvdr_value)
            End If

            If ary_LVoice_value.Count > 0 Then
                SaveText += "ary_LVoice_value=" + ArrayToString(ary_LVoice_value)
            End If

            If ary_Edge_left_value.Count > 0 Then
                SaveText += "ary_Edge_left_value=" + ArrayToString(ary_Edge_left_value)
            End If

            If ary_BAutoChapter_value.Count > 0 Then
                SaveText += "ary_BAutoChapter_value=" + ArrayToString(ary_BAutoChapter_value)
            End If

            If ary_MagicChapter_value.Count > 0 Then
                SaveText += "ary_MagicChapter_value=" + ArrayToString(ary_MagicChapter_value)
            End If

            If ary_CM_Chapter_value.Count > 0 Then
                SaveText += "ary_CM_Chapter_value=" + ArrayToString(ary_CM_Chapter_value)
            End If

            If ary_BVPerform_value.Count > 0 Then
                SaveText += "ary_BVPerform_value=" + ArrayToString(ary_BVPerform_value)
            End If

            If ary_BAudioAutoChapter_value.Count > 0 Then
                SaveText += "ary_BAudioAutoChapter_value=" + ArrayToString(ary_BAudioAutoChapter_value)
            End If

            If ary_BDvdAutoChapter_value.Count > 0 Then
                SaveText += "ary_BDvdAutoChapter_value=" + ArrayToString(ary_BDvdAutoChapter_value)
            End If

            ' The channel lists come in text/value pairs, one pair per prefix (uva, bsa, uvd, bsd,
            ' csd, l1, l2, l3), and each half is written separately under its own key.
            If ary_uva_ch_text.Count > 0 Then
                SaveText += "ary_uva_ch_text=" + ArrayToString(ary_uva_ch_text)
            End If

            If ary_uva_ch_value.Count > 0 Then
                SaveText += "ary_uva_ch_value=" + ArrayToString(ary_uva_ch_value)
            End If

            If ary_bsa_ch_text.Count > 0 Then
                SaveText += "ary_bsa_ch_text=" + ArrayToString(ary_bsa_ch_text)
            End If

            If ary_bsa_ch_value.Count > 0 Then
                SaveText += "ary_bsa_ch_value=" + ArrayToString(ary_bsa_ch_value)
            End If

            If ary_uvd_ch_text.Count > 0 Then
                SaveText += "ary_uvd_ch_text=" + ArrayToString(ary_uvd_ch_text)
            End If

            If ary_uvd_ch_value.Count > 0 Then
                SaveText += "ary_uvd_ch_value=" + ArrayToString(ary_uvd_ch_value)
            End If

            If ary_bsd_ch_text.Count > 0 Then
                SaveText += "ary_bsd_ch_text=" + ArrayToString(ary_bsd_ch_text)
            End If

            If ary_bsd_ch_value.Count > 0 Then
                SaveText += "ary_bsd_ch_value=" + ArrayToString(ary_bsd_ch_value)
            End If

            If ary_csd_ch_text.Count > 0 Then
                SaveText += "ary_csd_ch_text=" + ArrayToString(ary_csd_ch_text)
            End If

            If ary_csd_ch_value.Count > 0 Then
                SaveText += "ary_csd_ch_value=" + ArrayToString(ary_csd_ch_value)
            End If

            If ary_l1_ch_text.Count > 0 Then
                SaveText += "ary_l1_ch_text=" + ArrayToString(ary_l1_ch_text)
            End If

            If ary_l1_ch_value.Count > 0 Then
                SaveText += "ary_l1_ch_value=" + ArrayToString(ary_l1_ch_value)
            End If

            If ary_l2_ch_text.Count > 0 Then
                SaveText += "ary_l2_ch_text=" + ArrayToString(ary_l2_ch_text)
            End If

            If ary_l2_ch_value.Count > 0 Then
                SaveText += "ary_l2_ch_value=" + ArrayToString(ary_l2_ch_value)
            End If

            If ary_l3_ch_text.Count > 0 Then
                SaveText += "ary_l3_ch_text=" + ArrayToString(ary_l3_ch_text)
            End If

            If ary_l3_ch_value.Count > 0 Then
                SaveText += "ary_l3_ch_value=" + ArrayToString(ary_l3_ch_value)
            End If

            ' When every list is empty, nothing is written and any existing file at ComboPath is
            ' left unchanged.
            If SaveText <> "" Then
                ' The old file is deleted first because the writer below opens in append mode.
                ' After the delete, appending starts from an empty file, so the file holds only
                ' this call's SaveText.
                If IO.File.Exists(ComboPath) = True Then
                    IO.File.Delete(ComboPath)
                End If

                ' Code page 932 is the Shift-JIS encoding, the same encoding the preset file is
                ' written with further down.
                Using sw As StreamWriter = _
                                New StreamWriter(ComboPath, True, Encoding.GetEncoding(932))
                    sw.Write(SaveText)
                End Using
            End If
        Catch ex As Exception
            ' On failure the file may already be deleted but not rewritten; the error is only
            ' logged.
            Call ClassMain.Write_Error("Save_Combo", ex.Message)
        End Try

    End Sub

#End Region

#Region " ■コンボボックス作成 "
    '**************************************************************************
    ' 機能　：コンボボックスに表示する値の設定を行う
    ' 　　　　ファイルを読込みコンボボックスに追加する
    ' 戻り値：なし
    ' 備　考：なし
    '**************************************************************************
    Private Sub Make_Combo(ByRef ComboBox As ComboBox, ByRef sr As StreamReader)

        ' Reads one list block from sr into ComboBox, line by line, until a line equal to ");"
        ' appears. Each line is cleaned by removing double quotes and commas and trimming, so "
        ' \"-1\"," becomes "-1". Items are appended to whatever the ComboBox already holds,
        ' because it is not cleared here.
        Dim Temp As String = ""
        Try
            Dim i As Integer = 0
            Do
                Temp = sr.ReadLine
                ' The terminator must match the whole raw line exactly; ");" with leading spaces
                ' is treated as data.
                If Temp = ");" Then
                    ' If the stream ends first, ReadLine returns Nothing and the Replace calls
                    ' below throw. The catch logs it, and SelectedIndex is not set.
                    Exit Do
                ElseIf i > 0 And (Temp.Replace(ControlChars.Quote, "").Replace(",", "").Trim = "" Or _
                                Temp.Replace(ControlChars.Quote, "").Replace(",", "").Trim = "-1") Then
                    '何もしない
                Else
                    ' The first line (i = 0) is always added, even when it is blank or "-1". From
                    ' the second line on, cleaned lines that are blank or equal to "-1" are
                    ' skipped, so the ComboBox can hold fewer items than lines read.
                    ComboBox.Items.Add(Temp.Replace(ControlChars.Quote, "").Replace(",", "").Trim)
                End If

                ' i counts lines read, including skipped ones. The check below stops after 251
                ' reads even if ");" never appears, leaving the reader partway through the block.
                i += 1
                If i > 250 Then Exit Do
            Loop

            ' Selects the first item. If the block was empty (the first line was ");"), this
            ' throws because there are no items, and the catch logs it.
            ComboBox.SelectedIndex = 0

        Catch ex As Exception
            Call ClassMain.Write_Error("Make_Combo", ex.Message)
        End Try

    End Sub

#End Region

#Region " ■コンボボックス作成(ARRAY用) "
    '**************************************************************************
    ' 機能　：コンボボックスに表示する値の設定を行う
    ' 　　　　ArrayListの内容をコンボボックスに追加する
    ' 戻り値：なし
    ' 備　考：なし
    '**************************************************************************
    Private Sub Make_ComboArray(ByRef ComboBox As ComboBox, ByRef ary As ArrayList)

        ' Clears the ComboBox and hides it before filling. An empty list therefore leaves it
        ' cleared and invisible, because the code that shows it again runs only when items exist.
        Dim Temp As String = ""
        ComboBox.Items.Clear()
        ComboBox.Visible = False

        Try
            If ary.Count > 0 Then
                For i As Integer = 0 To ary.Count - 1
                    ' Entries after the first are skipped when empty, while index 0 is always
                    ' added. Combo indexes then differ from list indexes whenever the list has
                    ' blanks: for "A","","B", "B" is at combo index 1 but list index 2.
                    If i > 0 And ary.Item(i) = "" Then
                        Continue For
                    End If
                    ComboBox.Items.Add(ary.Item(i))
                Next
                ' The combo becomes visible only after the first item is selected. If adding
                ' throws, the catch logs it and the combo stays hidden.
                ComboBox.SelectedIndex = 0
                ComboBox.Visible = True
            End If
        Catch ex As Exception
            Call ClassMain.Write_Error("Make_ComboArray", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Fills ary from sr using the same ");" terminator, quote/comma removal, trimming and 251-line
    ''' limit as Make_Combo. Unlike Make_Combo, it keeps blank and "-1" entries, so each list
    ''' position matches a line position in the block.
    ''' </summary>
    Private Sub Make_ArrayList(ByRef sr As StreamReader, ByRef ary As ArrayList)

        Dim Temp As String = ""
        Dim i As Integer = 0

        ' The list is cleared before reading, so a block that fails partway leaves only the lines
        ' read so far.
        ary.Clear()

        Try
            Do
                Temp = sr.ReadLine
                If Temp = ");" Then
                    Exit Do
                Else
                    ' A stream that ends before ");" gives Nothing here, and Replace throws; the
                    ' exception is logged and ary keeps the entries added before it.
                    ary.Add(Temp.Replace(ControlChars.Quote, "").Replace(",", "").Trim)
                End If

                i += 1
                If i > 250 Then Exit Do
            Loop

        Catch ex As Exception
            Call ClassMain.Write_Error("Make_ArrayList", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Same reading loop as Make_ArrayList, but any raw line containing "/" is dropped. Dropped
    ''' lines still count toward the 251-line limit, so list positions no longer match line
    ''' positions once a line is dropped.
    ''' </summary>
    Private Sub Make_ArrayDateList(ByRef sr As StreamReader, ByRef ary As ArrayList)

        Dim Temp As String = ""
        Dim i As Integer = 0

        ary.Clear()

        Try
            Do
                Temp = sr.ReadLine
                If Temp = ");" Then
                    Exit Do
                Else
                    ' The test runs on the raw line, before quotes and commas are removed, though
                    ' neither removal affects "/".
                    If InStr(Temp, "/") = 0 Then
                        ary.Add(Temp.Replace(ControlChars.Quote, "").Replace(",", "").Trim)
                    End If
                End If

                i += 1
                If i > 250 Then Exit Do
            Loop

        Catch ex As Exception
            Call ClassMain.Write_Error("Make_ArrayDateList", ex.Message)
        End Try

    End Sub

#End Region

#Region " ■登録ボタン押下 "
    '**************************************************************************
    ' 機能　：登録ボタン押下処理
    ' 戻り値：なし
    ' 備　考：なし
    '**************************************************************************
    Private Sub btn_Regist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Regist.Click

        ' The local strings are cleared on every click, so post data never carries over from an
        ' earlier click.
        Dim strPost As String = ""
        Dim strChDate As String = ""
        Dim strChDate_option As String = ""

        Try
            ' Registration requires at least one entry in ary_Channel_list_value. The check runs
            ' before the wait cursor is set, so an early exit leaves the cursor as it was; the
            ' Finally still resets it.
            If ary_Channel_list_value.Count = 0 Then
                MessageBox.Show("チャンネルを選択してください", "エラー", _
                    System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            'フォームデータからセット
            Call Get_RD(False)

            Dim ConfigText As String = ""

            ' Model 0 uses the first builder and poster, and models 1 and 2 share the second. Any
            ' other value posts nothing, but the .reget file below is still written.
            Select Case cls_Config.RD_Model
                Case 0
                    Call Make_Post_Data1(strPost)
                    Call Post_Regist1(strPost, False)
                Case 1, 2
                    Call Make_Post_Data2(strPost)
                    Call Post_Regist2(strPost, False)
            End Select

            ' The .reget file sits in the assembly directory and takes its base name from the
            ' executable, for example "App.exe" gives "App.reget".
            Dim TempFile As String = ClassMain.GetAssmblyDirecrtory() + "\" + _
                            System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) + ".reget"

            If System.IO.File.Exists(TempFile) = True Then
                System.IO.File.Delete(TempFile)
            End If

            ' Opening with append False truncates the file anyway. When RD_Config is empty, the
            ' result is an empty .reget file rather than no file.
            Using sw As StreamWriter = New StreamWriter(TempFile, False, Encoding.GetEncoding(932))
                If cls_Config.RD_Config <> "" Then
                    sw.Write(cls_Config.RD_Config)
                End If
            End Using

        Catch ex As Exception
            ' The exception can come from the post step or the file step. If it comes from the
            ' post step, the .reget file is not rewritten.
            Call ClassMain.Write_Error("btn_Regist_Click", ex.Message)
        Finally
            ' Resets the cursor in Finally so the wait cursor is cleared on success, early exit or
            ' error.
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try

    End Sub

    '**************************************************************************
    ' 機能　：キャンセルボタン
    ' 戻り値：なし
    ' 備　考：閉じる
    '**************************************************************************
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click

        Me.Close()

    End Sub

    '**************************************************************************
    ' 機能　：クリアボタン
    ' 戻り値：なし
    '**************************************************************************
    Private Sub btn_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Clear.Click

        txt_Detail.Text = ""

    End Sub

#End Region

#Region " ■設定ボタン押下 "
    '**************************************************************************
    ' 機能　：設定ボタン押下処理
    ' 戻り値：なし
    ' 備　考：なし
    '**************************************************************************
    Private Sub btn_Config_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Config.Click

        ' FileName is a shared field, not a local, so this path stays in it after the click and is
        ' visible to other code in the class.
        Dim FormCon As New FormConfig
        FileName = ClassMain.GetAssmblyDirecrtory() + "\" + _
                        System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) + ".config"
        Dim b As Boolean = False

        Try
            ' Settings are written only when the dialog returns OK. Cancelling leaves both the
            ' file and cls_Config unchanged.
            If FormCon.ShowDialog() = Windows.Forms.DialogResult.OK Then

                '既に存在する時は削除
                If IO.File.Exists(FileName) = True Then
                    ' The old file is deleted before the serializer is created. If serialization
                    ' then fails, the settings file may be missing or partly written.
                    System.IO.File.Delete(FileName)
                End If
                Dim serializer As New System.Xml.Serialization.XmlSerializer(GetType(ClassConfig))

                ' FileMode.Create would also replace an existing file, so the earlier delete only
                ' matters if creating the stream fails.
                Using fs As New System.IO.FileStream(FileName, IO.FileMode.Create)
                    '現在の設定をシリアル化してXMLファイルに保存する
                    serializer.Serialize(fs, ClassMain.cls_Config)
                End Using

                ' The form's cls_Config takes the ClassMain.cls_Config reference only after
                ' serialization succeeds. A failed save leaves the form on its previous settings
                ' object.
                cls_Config = ClassMain.cls_Config

                MessageBox.Show("正常に保存されました", "保存完了", System.Windows.Forms.MessageBoxButtons.OK, _
                    System.Windows.Forms.MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

            End If
            ' Dispose is reached only on the normal path; an exception jumps to the catch, and the
            ' dialog is not disposed there.
            FormCon.Dispose()
        Catch ex As Exception
            Call ClassMain.Write_Error("btn_Config_Click", ex.Message)
        End Try

    End Sub

#End Region

#Region " ■設定保存ボタン押下 "
    '**************************************************************************
    ' 機能　：設定保存ボタン押下処理
    ' 戻り値：なし
    ' 備　考：なし
    '**************************************************************************
    Private Sub btn_ConfigSetSave_Click(sender As System.Object, e As System.EventArgs) Handles btn_ConfigSetSave.Click

        Dim strPost As String = ""
        Dim strChDate As String = ""
        Dim strChDate_option As String = ""

        Try
            ' A preset needs a non-blank name; whitespace-only text counts as blank.
            If cmb_Setting.Text.Trim = "" Then
                MessageBox.Show("名前を指定してください", "エラー", _
                    System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' .back receives a copy of the previous .setting before every rewrite, giving one
            ' level of backup.
            Dim CopyFileName As String = ClassMain.GetAssmblyDirecrtory() + "\" + _
                                    System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) + ".back"

            Dim SaveFileName As String = ClassMain.GetAssmblyDirecrtory() + "\" + _
                          System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) + ".setting"

            ' SelectedIndex -1 means the name was typed rather than picked from the list, so this
            ' branch adds a new preset. Picking an existing name takes the Else branch and updates
            ' that entry instead.
            If cmb_Setting.SelectedIndex = -1 Then
                If dv_Setting.Count > 0 Then
                    For i As Integer = 0 To dv_Setting.Count - 1
                        ' A typed name that matches an existing SET_NAME is rejected before any
                        ' file is touched.
                        If cmb_Setting.Text.Trim = dv_Setting(i)("SET_NAME") Then
                            MessageBox.Show("既に存在します。違う名前を指定してください", "エラー", _
                            System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Exit Sub
                        End If
                    Next
                End If

                ' Copy, then delete. From here until the write below finishes, .setting is missing
                ' and only .back holds the previous presets.
                If System.IO.File.Exists(SaveFileName) Then
                    System.IO.File.Copy(SaveFileName, CopyFileName, True)
                    System.IO.File.Delete(SaveFileName)
                End If

                ' Record layout: the name, then the SelectedIndex of 18 combo boxes, 19 fields in
                ' all joined by 18 commas. Commas in the name become "、" so they cannot split a
                ' field. For example, name "A,B" gives "A、B,2,0,...". A combo with no selection
                ' contributes -1.
                strChDate_option += cmb_Setting.Text.Trim.Replace(",", "、") + ","
                strChDate_option += cmb_Genre.SelectedIndex.ToString + ","
                strChDate_option += cmb_Rec_priority.SelectedIndex.ToString + ","
                strChDate_option += cmb_Auto_delete.SelectedIndex.ToString + ","
                strChDate_option += cmb_Disc.SelectedIndex.ToString + ","
                strChDate_option += cmb_Folder.SelectedIndex.ToString + ","

                strChDate_option += cmb_Vrate.SelectedIndex.ToString + ","
                strChDate_option += cmb_Vbitrate.SelectedIndex.ToString + ","
                strChDate_option += cmb_Amode.SelectedIndex.ToString + ","
                strChDate_option += cmb_Aspect.SelectedIndex.ToString + ","
                strChDate_option += cmb_Dvdr.SelectedIndex.ToString + ","
                strChDate_option += cmb_LVoice.SelectedIndex.ToString + ","
                strChDate_option += cmb_Edge_left.SelectedIndex.ToString + ","

                strChDate_option += cmb_BAutoChapter.SelectedIndex.ToString + ","
                strChDate_option += cmb_MagicChapter.SelectedIndex.ToString + ","
                strChDate_option += cmb_CM_Chapter.SelectedIndex.ToString + ","
                strChDate_option += cmb_BVPerform.SelectedIndex.ToString + ","

                strChDate_option += cmb_BAudioAutoChapter.SelectedIndex.ToString + ","
                ' The last field has no trailing comma.
                strChDate_option += cmb_BDvdAutoChapter.SelectedIndex.ToString

                ' The add path passes index 0 and False to Make_String_Setting along with the
                ' current rows. The returned text is the whole file content, not just the new
                ' record.
                strChDate += Make_String_Setting(dv_Setting, strChDate_option, 0, False)

                Using fs As New System.IO.FileStream(SaveFileName, System.IO.FileMode.Create)
                    ' enc_jis is a field, so this assignment also changes the encoding other code
                    ' in the class sees.
                    enc_jis = Encoding.GetEncoding("Shift-JIS")
                    Using sw As System.IO.StreamWriter = New System.IO.StreamWriter(fs, enc_jis)
                        sw.Write(strChDate)
                    End Using
                End Using

                MessageBox.Show("追加しました", "完了", System.Windows.Forms.MessageBoxButtons.OK, _
                                System.Windows.Forms.MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

            Else
                ' The update path backs up and deletes the file in the same way as the add path.
                ' No duplicate-name check is made here, because the name came from the list.
                If System.IO.File.Exists(SaveFileName) Then
                    System.IO.File.Copy(SaveFileName, CopyFileName, True)
                    System.IO.File.Delete(SaveFileName)
                End If

                ' Builds the same 19-field record as the add path, so both branches must be
                ' changed together if a field is added or reordered.
                strChDate_option += cmb_Setting.Text.Trim.Replace(",", "、") + ","
                strChDate_option += cmb_Genre.SelectedIndex.ToString + ","
                strChDate_option += cmb_Rec_priority.SelectedIndex.ToString + ","
                strChDate_option += cmb_Auto_delete.SelectedIndex.ToString + ","
                strChDate_option += cmb_Disc.SelectedIndex.ToString + ","
                strChDate_option += cmb_Folder.SelectedIndex.ToString + ","

                strChDate_option += cmb_Vrate.SelectedIndex.ToString + ","
                strChDate_option += cmb_Vbitrate.SelectedIndex.ToString + ","
                strChDate_option += cmb_Amode.SelectedIndex.ToString + ","
                strChDate_option += cmb_Aspect.SelectedIndex.ToString + ","
                strChDate_option += cmb_Dvdr.SelectedIndex.ToString + ","
                strChDate_option += cmb_LVoice.SelectedIndex.ToString + ","
                strChDate_option += cmb_Edge_left.SelectedIndex.ToString + ","

                strChDate_option += cmb_BAutoChapter.SelectedIndex.ToString + ","
                strChDate_option += cmb_MagicChapter.SelectedIndex.ToString + ","
                strChDate_option += cmb_CM_Chapter.SelectedIndex.ToString + ","
                strChDate_option += cmb_BVPerform.SelectedIndex.ToString + ","

                strChDate_option += cmb_BAudioAutoChapter.SelectedIndex.ToString + ","
                strChDate_option += cmb_BDvdAutoChapter.SelectedIndex.ToString

                ' Here the selected preset's index and True are passed, so Make_String_Setting
                ' receives which existing row the record belongs to.
                strChDate += Make_String_Setting(dv_Setting, strChDate_option, cmb_Setting.SelectedIndex, True)

                Using fs As New System.IO.FileStream(SaveFileName, System.IO.FileMode.Create)
                    enc_jis = Encoding.GetEncoding("Shift-JIS")
                    Using sw As System.IO.StreamWriter = New System.IO.StreamWriter(fs, enc_jis)
                        sw.Write(strChDate)
                    End Using
                End Using

                MessageBox.Show("更新しました", "完了", System.Windows.Forms.MessageBoxButtons.OK, _
                              System.Windows.Forms.MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

            End If

            ' The rows are reloaded from the rewritten file, so the combo shows exactly what was
            ' saved.
            dv_Setting = Nothing
            cmb_Setting.Items.Clear()
            dv_Setting = Read_dv_Setting()

            If dv_Setting.Count > 0 Then
                For i As Integer = 0 To dv_Setting.Count - 1
                    ' Rows with a blank SET_NAME are not listed, so combo positions can differ
                    ' from row positions in dv_Setting.
                    If dv_Setting(i)("SET_NAME").ToString.Trim <> "" Then
                        cmb_Setting.Items.Add(dv_Setting(i)("SET_NAME"))
                    End If
                Next
                ' Always selects the first preset, not the one just saved. If every name was
                ' blank, the combo is empty, this throws, and the catch logs it.
                cmb_Setting.SelectedIndex = 0
            End If

        Catch ex As Exception
            Call ClassMain.Write_Error("btn_ConfigSetSave_Click", ex.Message)
        End Try

    End Sub

#End Region

End Class
