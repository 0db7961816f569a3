' Lets the user build the list of channels to show, and saves the settings form.
' Get_AreaMasterFile fills the area-file combo. Choosing a file fills the area list from dv_Area,
' and choosing an area filters dv_Channel into the channel grid. The add, delete and up buttons
' edit ary_ChannelList, which is bound to lib_UserChannel. AreaFile and AreaCode hold their values
' at the same index as the combo and list items they back, so those controls depend on being
' filled by these methods. The OK button validates the input, writes the channel and genre files
' and copies every control into cls_Config.
Imports System.IO
Imports System.Windows.Forms.DataGridView

Partial Public Class FormConfig
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Builds one comma-joined record of eight fields, AREA_FILENAME through URL in a fixed order,
    ''' for one row of the view. The result is both the Value stored for a user channel and the key
    ''' Add_Channel compares to find duplicates.
    ''' </summary>
    Private Function Return_dv_UserChannel(ByVal dv_UserChannel As DataView _
                                           , ByVal Row As Integer) As String

        Dim RET As String = ""
        Try

            ' A row past the end gives an empty string rather than an exception; with Count 3, Row
            ' 3 fails 3 > 3 and the method returns "".
            If dv_UserChannel.Count > Row Then
                RET = dv_UserChannel(Row).Item("AREA_FILENAME") & "," _
                    & dv_UserChannel(Row).Item("AREA_CODE") & "," _
                    & dv_UserChannel(Row).Item("CHANNEL_FILENAME") & "," _
                    & dv_UserChannel(Row).Item("CHANNEL_CODE") & "," _
                    & dv_UserChannel(Row).Item("CHANNEL_NUM") & "," _
                    & dv_UserChannel(Row).Item("CHANNEL_NAME") & "," _
                    & dv_UserChannel(Row).Item("REMOCON_CODE") & "," _
                    & dv_UserChannel(Row).Item("URL")
            End If

        Catch ex As Exception
            ' The error is logged and swallowed, so callers receive "" and cannot tell a failure
            ' from an out-of-range row.
            ClassMain.Write_Error("Return_dv_UserChannel", ex.Message)
        End Try

        Return RET

    End Function

    ''' <summary>
    ''' Builds the same record as the Integer overload, for a row given as text. Row is converted to
    ''' a number for both the comparison and the indexer, so "2" reads row 2. Non-numeric text
    ''' raises a cast error, which is logged, and "" is returned.
    ''' </summary>
    Private Function Return_dv_UserChannel(ByVal dv_UserChannel As DataView _
                                           , ByVal Row As String) As String

        Dim RET As String = ""
        Try

            If dv_UserChannel.Count > Row Then
                RET = dv_UserChannel(Row).Item("AREA_FILENAME") & "," _
                    & dv_UserChannel(Row).Item("AREA_CODE") & "," _
                    & dv_UserChannel(Row).Item("CHANNEL_FILENAME") & "," _
                    & dv_UserChannel(Row).Item("CHANNEL_CODE") & "," _
                    & dv_UserChannel(Row).Item("CHANNEL_NUM") & "," _
                    & dv_UserChannel(Row).Item("CHANNEL_NAME") & "," _
                    & dv_UserChannel(Row).Item("REMOCON_CODE") & "," _
                    & dv_UserChannel(Row).Item("URL")
            End If

        Catch ex As Exception
            ClassMain.Write_Error("Return_dv_UserChannel", ex.Message)
        End Try

        Return RET

    End Function

#Region "番組表配置設定関連"

    ''' <summary>
    ''' Fills cmb_AreaFile with the menu name of each .dat file in the area master folder. The bare
    ''' file name goes into AreaFile at the same index, and the selection handlers read it from
    ''' there to build their filters.
    ''' </summary>
    Private Sub Get_AreaMasterFile()

        Dim ary As New ArrayList
        Dim idx As Integer = 0
        Dim AryFiles() As String = IO.Directory.GetFiles(FormMain.Path_Master_Area, "*.dat")

        Try
            ary.AddRange(AryFiles)

            ' When area_rdstyle.dat exists it is placed at index 0, so it heads the combo; the
            ' loop below skips it.
            If File.Exists(FormMain.Path_Master_Area & "area_rdstyle.dat") Then
                ReDim Preserve AreaFile(0)
                AreaFile(0) = "area_rdstyle.dat"
                cmb_AreaFile.Items.Add(ClassMain.Get_MenuName(FormMain.Path_Master_Area & "area_rdstyle.dat", True))
                ' idx is the next free slot, so the loop starts at 1 when the special file was
                ' added and at 0 otherwise.
                idx += 1
            End If


            For Each FilePath As String In ary
                ' The file name is compared, as Mono's GetFiles puts a "/" after the folder's
                ' trailing "\"; otherwise area_rdstyle.dat would be listed twice.
                If Path.GetFileName(FilePath) <> "area_rdstyle.dat" Then
                    ' Growing the array by one per file keeps each AreaFile entry aligned with the
                    ' combo item added beside it.
                    ReDim Preserve AreaFile(idx)
                    AreaFile(idx) = Path.GetFileName(FilePath)
                    cmb_AreaFile.Items.Add(ClassMain.Get_MenuName(FilePath, True))
                    idx += 1
                End If
            Next


            Exit Sub

        Catch ex As Exception
            ClassMain.Write_Error("Get_AreaMasterFile", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the areas of the chosen file. dv_Area is filtered on AREA_FILENAME, and each matching
    ''' row's AREA_CODE is stored in AreaCode at the same index as its NAME in lib_AreaMaster.
    ''' </summary>
    Private Sub cmb_AreaFile_SelectedIndexChanged(ByVal sender As System.Object _
    , ByVal e As System.EventArgs) Handles cmb_AreaFile.SelectedIndexChanged

        Try
            If Not dv_Area Is Nothing And cmb_AreaFile.SelectedIndex >= 0 Then
                ' Single quotes are doubled because RowFilter uses quoted string literals; a file
                ' named o'k.dat becomes 'o''k.dat' instead of ending the literal early.
                dv_Area.RowFilter = "AREA_FILENAME ='" & Replace(AreaFile(cmb_AreaFile.SelectedIndex), "'", "''") & "'"
                ' The list is cleared and refilled only when at least one area matches the chosen
                ' file.
                If dv_Area.Count > 0 Then
                    lib_AreaMaster.Items.Clear()
                    For i As Integer = 0 To dv_Area.Count - 1
                        ' AreaCode grows one row at a time and ends with exactly Count entries, so
                        ' lib_AreaMaster.SelectedIndex maps straight into it.
                        ReDim Preserve AreaCode(i)
                        AreaCode(i) = dv_Area(i).Item("AREA_CODE")
                        lib_AreaMaster.Items.Add(dv_Area(i).Item("NAME"))
                    Next
                End If
            End If

        Catch ex As Exception
            ClassMain.Write_Error("cmb_AreaFile_SelectedIndexChanged", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Narrows dv_Channel to the chosen file and area and shows the result in the channel grid.
    ''' Both values in the filter are quote-escaped the same way as in the area filter.
    ''' </summary>
    Private Sub lib_AreaMaster_SelectedIndexChanged(ByVal sender As System.Object _
    , ByVal e As System.EventArgs) Handles lib_AreaMaster.SelectedIndexChanged

        Try
            If Not dv_Channel Is Nothing And cmb_AreaFile.SelectedIndex >= 0 And lib_AreaMaster.SelectedIndex >= 0 Then
                dv_Channel.RowFilter = "AREA_FILENAME ='" & Replace(AreaFile(cmb_AreaFile.SelectedIndex), "'", "''") _
                        & "' AND AREA_CODE ='" & Replace(AreaCode(lib_AreaMaster.SelectedIndex), "'", "''") & "'"
                If dv_Channel.Count > 0 Then
                    ' The grid is bound to the view itself, so a grid row's Index is also the view
                    ' row index that Add_Channel reads back from dv_Channel.
                    dgr_ChannelMaster.DataSource = dv_Channel
                    lib_ChannelMaster.Items.Clear()
                End If
            End If

        Catch ex As Exception
            ClassMain.Write_Error("lib_AreaMaster_SelectedIndexChanged", ex.Message)
        End Try

    End Sub

    Private Sub btn_ChannelAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ChannelAdd.Click

        Add_Channel()

    End Sub

    ''' <summary>
    ''' Copies each selected grid row into ary_ChannelList unless a user channel with the same
    ''' record string already exists. The shown text is CHANNEL_NAME, and the Value is the record
    ''' built by Return_dv_UserChannel.
    ''' </summary>
    Private Sub Add_Channel()

        Dim flg_Exists As Boolean = False
        Dim i As Integer, k As Integer

        Try

            If dgr_ChannelMaster.RowCount > 0 AndAlso dgr_ChannelMaster.SelectedRows.Count > 0 Then

                ' Walks the selection from last to first, so the rows are appended in that order.
                For i = dgr_ChannelMaster.SelectedRows.Count - 1 To 0 Step -1
                    flg_Exists = False
                    ' The check scans lib_UserChannel, which is rebound after every add, so two
                    ' identical rows in one selection still give a single entry.
                    For k = 0 To lib_UserChannel.Items.Count - 1
                        If CType(lib_UserChannel.Items(k), Main.EpgNavi.ChannelList).Value _
                        = Return_dv_UserChannel(dv_Channel, dgr_ChannelMaster.SelectedRows(i).Index) Then
                            flg_Exists = True
                        End If
                    Next

                    If flg_Exists = False Then

                        ary_ChannelList.Add(New ChannelList(dv_Channel(dgr_ChannelMaster.SelectedRows(i).Index).Item("CHANNEL_NAME") _
                                    , Return_dv_UserChannel(dv_Channel, dgr_ChannelMaster.SelectedRows(i).Index)))
                        ' Clearing DataSource before assigning the same ArrayList again forces the
                        ' ListBox to reread it, because an ArrayList raises no change events.
                        ' DisplayMember and ValueMember are then set again.
                        lib_UserChannel.DataSource = Nothing
                        lib_UserChannel.DataSource = ary_ChannelList
                        lib_UserChannel.DisplayMember = "Display"
                        lib_UserChannel.ValueMember = "Value"
                        ' flg_Config_Change marks the settings as edited; it is set only when a
                        ' row is actually added.
                        flg_Config_Change = True

                    End If
                Next

            End If

        Catch ex As Exception
            ClassMain.Write_Error("Add_Channel", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Removes the highlighted user channel. The ListBox index equals the ArrayList index because
    ''' the list is bound directly to ary_ChannelList.
    ''' </summary>
    Private Sub btn_ChannelDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ChannelDel.Click

        Try
            If lib_UserChannel.SelectedIndex >= 0 Then

                ary_ChannelList.RemoveAt(lib_UserChannel.SelectedIndex)
                lib_UserChannel.DataSource = Nothing
                lib_UserChannel.DataSource = ary_ChannelList
                lib_UserChannel.DisplayMember = "Display"
                lib_UserChannel.ValueMember = "Value"
                flg_Config_Change = True

            End If

        Catch ex As Exception
            ClassMain.Write_Error("btn_ChannelDel_Click", ex.Message)
        End Try

    End Sub

#End Region

#Region "ボタン"

    ''' <summary>
    ''' Leaves cls_Config and the files untouched and reports Cancel to the caller.
    ''' </summary>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object _
                               , ByVal e As System.EventArgs) Handles btn_Cancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' Validates the input, then saves in this order: the user channel file, the four plugin lists
    ''' and all display settings into cls_Config, and the genre files. DialogResult becomes Yes only
    ''' when every step finishes.
    ''' </summary>
    Private Sub btn_OK_Click(ByVal sender As System.Object _
                           , ByVal e As System.EventArgs) Handles btn_OK.Click

        Dim Txt_Get As String
        Dim Txt_Act As String
        Dim Txt_GetRec As String
        Dim Txt_ActRec As String

        Try

            '表示チャンネルが設定されていない場合はエラー
            If lib_UserChannel.Items.Count = 0 Then
                MessageBox.Show("表示チャンネルがひとつもありません。1つ以上設定してください", "入力チェック", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                tab_Config.SelectedIndex = 0
                ' Exit Sub inside the Try also skips Me.Close at the end, so the form stays open
                ' on the channel tab (index 0) for correction. The plugin check below does the
                ' same with tab 1.
                Exit Sub
            End If

            '番組取得プラグインは最低1つ以上チェックする
            If clb_GetEpg.CheckedIndices.Count = 0 Then
                MessageBox.Show("番組取得プラグインはひとつ以上チェックしてください", "入力チェック", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                tab_Config.SelectedIndex = 1
                Exit Sub
            End If

            ' The StreamWriter below opens in append mode, so the old file is deleted first to
            ' make the write a full replacement.
            If File.Exists(FormMain.Path_User_Channel) Then File.Delete(FormMain.Path_User_Channel)
            '表示チャンネルは別管理
            Using SW_Channel As New StreamWriter(FormMain.Path_User_Channel, True, enc_jis)
                For i As Integer = 0 To lib_UserChannel.Items.Count - 1
                    ' Each line is the list position, a comma and the eight-field record, so the
                    ' file keeps the order shown in lib_UserChannel.
                    SW_Channel.WriteLine(CStr(i) & "," & CType(lib_UserChannel.Items(i), ChannelList).Value)
                Next
            End Using

            ' Joins the plugin paths of the checked entries, looked up by checked index in
            ' GetEpg_Path. Checking items 0 and 2 gives the path at 0, a comma and the path at 2.
            ' The other three lists are built the same way and may be empty, since only this one
            ' must have a check.
            Txt_Get = ""
            For i As Integer = 0 To clb_GetEpg.CheckedIndices.Count - 1
                If i > 0 Then
                    Txt_Get &= ","
                End If
                Txt_Get &= GetEpg_Path(clb_GetEpg.CheckedIndices(i))
            Next
            cls_Config.Plugin_GetEpg = Txt_Get

            Txt_Act = ""
            For i As Integer = 0 To clb_ActEpg.CheckedIndices.Count - 1
                If i > 0 Then
                    Txt_Act &= ","
                End If
                Txt_Act &= ActEpg_Path(clb_ActEpg.CheckedIndices(i))
            Next
            cls_Config.Plugin_ActEpg = Txt_Act

            Txt_GetRec = ""
            For i As Integer = 0 To clb_GetRec.CheckedIndices.Count - 1
                If i > 0 Then
                    Txt_GetRec &= ","
                End If
                Txt_GetRec &= GetRec_Path(clb_GetRec.CheckedIndices(i))
            Next
            cls_Config.Plugin_GetRec = Txt_GetRec

            Txt_ActRec = ""
            For i As Integer = 0 To clb_ActRec.CheckedIndices.Count - 1
                If i > 0 Then
                    Txt_ActRec &= ","
                End If
                Txt_ActRec &= ActRec_Path(clb_ActRec.CheckedIndices(i))
            Next
            cls_Config.Plugin_ActRec = Txt_ActRec

            With cls_Config

                '番組表表示設定
                .chk_IconVisible = chk_IconVisible.Checked                                  'アイコン表示
                .chk_TimeVisible = chk_TimeVisible.Checked                                  '時間表示
                .rbo_HHMM = rbo_HHMM.Checked                                                '番組表表示形式(HH:MM)
                .rbo_MM = rbo_MM.Checked                                                    '番組表表示形式(MM)
                .fnt_Time = fnt_Time.Text                                                   'フォント(時間)
                .chk_TimeBold = chk_TimeBold.Checked                                        '太字(時間)
                .nud_Time = Convert.ToInt32(nud_Time.Value)                                 'フォントサイズ(時間)
                ' Each colour part becomes two uppercase hex digits: "0" is prefixed and the last
                ' two characters are kept. R=10 gives Hex "A", then "0A"; R=255 gives "0FF", then
                ' "FF". The result is a six-digit RRGGBB string.
                .cbtn_Time = Strings.Right("0" & Hex(cbtn_Time.SelectedColor.R).ToString, 2) & _
                             Strings.Right("0" & Hex(cbtn_Time.SelectedColor.G).ToString, 2) & _
                             Strings.Right("0" & Hex(cbtn_Time.SelectedColor.B).ToString, 2)        'フォント色(時間)

                .fnt_Title = fnt_Title.Text                                                 'フォント(番組名)
                .chk_TitleBold = chk_TitleBold.Checked                                      '太字(番組名)
                .nud_Title = Convert.ToInt32(nud_Title.Value)                               'フォントサイズ(番組名)
                .cbtn_Title = Strings.Right("0" & Hex(cbtn_Title.SelectedColor.R).ToString, 2) & _
                             Strings.Right("0" & Hex(cbtn_Title.SelectedColor.G).ToString, 2) & _
                             Strings.Right("0" & Hex(cbtn_Title.SelectedColor.B).ToString, 2)      'フォント色(番組名)

                .chk_DetailVisible = chk_DetailVisible.Checked                              '番組概要表示
                .fnt_Detail = fnt_Detail.Text                                               'フォント(番組概要)
                .chk_DetailBold = chk_DetailBold.Checked                                    '太字(番組概要)
                .nud_Detail = Convert.ToInt32(nud_Detail.Value)                             'フォントサイズ(番組概要)
                .cbtn_Detail = Strings.Right("0" & Hex(cbtn_Detail.SelectedColor.R).ToString, 2) & _
                             Strings.Right("0" & Hex(cbtn_Detail.SelectedColor.G).ToString, 2) & _
                             Strings.Right("0" & Hex(cbtn_Detail.SelectedColor.B).ToString, 2)      'フォント色(番組概要)

                .fnt_TimeLabel = fnt_TimeLabel.Text                                         'フォント(時間)
                .nud_TimeLabel = Convert.ToInt32(nud_TimeLabel.Value)                       'フォントサイズ
                .fnt_ChannelLabel = fnt_ChannelLabel.Text                                   'フォント(チャンネル名)
                .nud_ChannelLabel = Convert.ToInt32(nud_ChannelLabel.Value)                 'フォントサイズ

                .rbo_FormStyleSystem = rbo_FormStyleSystem.Checked                          'ウインドウスタイル(システム)
                .rbo_FormStyle2007 = rbo_FormStyle2007.Checked                              'ウインドウスタイル(2007)
                .rbo_WindowSizeRecord = rbo_WindowSizeRecord.Checked                        'ウインドウサイズ(記録)
                .rdo_WindowSizeFix = rdo_WindowSizeFix.Checked                              'ウインドウサイズ(固定)
                .nud_WindowSizeHeight = Convert.ToInt32(nud_WindowSizeHeight.Value)         '縦
                .nud_WindowSizeWidth = Convert.ToInt32(nud_WindowSizeWidth.Value)           '横
                .nud_WidthChannel = Convert.ToInt32(nud_WidthChannel.Value)                 'チャンネル幅
                .nud_Width1min = Convert.ToInt32(nud_Width1min.Value)                       '時間幅
                .rbo_ViewTypeColumn = rbo_ViewTypeColumn.Checked                            '表示タイプ(列単位で表示)
                .rbo_ViewTypeRow = rbo_ViewTypeRow.Checked                                  '表示タイプ(行単位で表示)
                .chk_Scroll = chk_Scroll.Checked                                            '縦スクロールの代わりに、左クリックをドラッグした場合にスクロール
                .chk_ToolTip = chk_ToolTip.Checked                                          'ツールチップを使用する
                .nud_ToolTipTime = Convert.ToInt32(nud_ToolTipTime.Value)                   '表示時間
                .nud_ToolTipDelTime = Convert.ToInt32(nud_ToolTipDelTime.Value)             '非表示時間
                .nud_FileDelete = Convert.ToInt32(nud_FileDelete.Value)                     '一時ファイルを削除するまでの期間
                .nud_Popup = Convert.ToInt32(nud_Popup.Value)                               '番組詳細の表示時間
                .chk_ChannelLabel = chk_ChannelLabel.Checked                                '放送波の表示
                .chk_ChannelLabelBR = chk_ChannelLabelBR.Checked                            '放送波を<BR>一覧表示
                ' This back colour and the TaskTray back colour are formatted by
                ' ClassMain.Get_ColorStr, not by the inline hex code used for the other colours.
                .txt_ReserveRunColor = ClassMain.Get_ColorStr(pnl_ReserveRunColor.BackColor)          '録画中(予約枠)

                '常駐
                .txt_TaskTrayBackColor = ClassMain.Get_ColorStr(pnl_TaskTrayBackColor.BackColor)      '常駐の背景色
                .cbtn_TaskTrayFontColor = Strings.Right("0" & Hex(cbtn_TaskTrayFontColor.SelectedColor.R).ToString, 2) & _
                                          Strings.Right("0" & Hex(cbtn_TaskTrayFontColor.SelectedColor.G).ToString, 2) & _
                                          Strings.Right("0" & Hex(cbtn_TaskTrayFontColor.SelectedColor.B).ToString, 2) '常駐の文字色
                .nud_TaskTrayOpacity = Convert.ToInt32(nud_TaskTrayOpacity.Value)           '透明度
                .nud_ReserveOpacity = Convert.ToInt32(nud_ReserveOpacity.Value)             '透明度

                .chk_TimeLabel = chk_TimeLabel.Checked                                      '軸(時間)表示
                .rbo_TabMulti = rbo_TabMulti.Checked                                        '複数行
                .rbo_TabScroll = rbo_TabScroll.Checked                                      'スクロール

                .chk_StartupGetEpg = chk_StartupGetEpg.Checked                              '起動時に番組データを取得する
                .chk_StartupGetRec = chk_StartupGetRec.Checked                              '起動時に録画データを取得する
                .chk_StartupGetEpgOnce = chk_StartupGetEpgOnce.Checked                      '起動時に番組表が表示されていない場合は1回だけ表示

                ' When the text holds a "(", only the part between the first "(" and any next "("
                ' is stored, with ")" removed; "Open (Detail)" saves "Detail". Text without "(" is
                ' stored whole.
                If InStr(cmb_ProgramClick.Text, "(") > 0 Then
                    .cmb_ProgramClick = cmb_ProgramClick.Text.Split("(")(1).Replace(")", "")
                Else
                    .cmb_ProgramClick = cmb_ProgramClick.Text                               '番組クリック時
                End If

                If InStr(cmb_ReservedClick.Text, "(") > 0 Then
                    .cmb_ReservedClick = cmb_ReservedClick.Text.Split("(")(1).Replace(")", "")
                Else
                    .cmb_ReservedClick = cmb_ReservedClick.Text                             '予約枠クリック時
                End If


                .chk_TaskBar = chk_TaskBar.Checked                                          'タスクバーに常駐
                .chk_TaskTray = chk_TaskTray.Checked                                        'システムトレイに常駐
                .nud_TaskTrayPopup = Convert.ToInt32(nud_TaskTrayPopup.Value)               'ポップアップの表示
                .chk_FinishMessage = chk_FinishMessage.Checked                              '起動中の警告

                .chk_ScrollInertia = chk_ScrollInertia.Checked                              '慣性スクロール
                ' Index 0 stores 1, index 1 stores 2 and so on; with no selection, -1 + 1 stores
                ' 0.
                .cmb_GetEpgDays = cmb_GetEpgDays.SelectedIndex + 1                          '番組取得期間(何日先まで取得するか)
                .chk_ActEpgGetRec = chk_ActEpgGetRec.Checked                                '外部視聴連携プラグイン終了後に自動で録画情報取得
                .chk_MouseCursor = chk_MouseCursor.Checked                                  'マウスカーソルを自動的に待機カーソルに変更

                '内蔵Httpサーバー設定
                .chk_HttpServer = chk_HttpServer.Checked                                    '内蔵httpサーバの起動
                .txt_HttpIP = cmb_HttpIp.Text                                               'bindするIPアドレス
                .txt_HttpPort = txt_HttpPort.Text                                           'bindするポート番号
                .txt_HttpPassword = txt_HttpPassword.Text                                   'パスワード
                .nud_HttpTimeout = Convert.ToInt32(nud_HttpTimeOut.Value)                   '接続中の無応答のタイムアウト時間

                .txt_ScheduleGet = txt_ScheduleGet.Text                                     '毎日の番組取得時刻 

                .chk_Twitter = chk_Twitter.Checked
                .nud_Twitter = Convert.ToInt32(nud_Twitter.Value)

                .txt_TwitterID = txt_TwitterID.Text
                .txt_TwitterPassword = txt_TwitterPassword.Text
                .txt_TwitterPost = txt_TwitterPost.Text

                ' The main genre file is rewritten only when the view has rows, so an empty view
                ' leaves the existing file in place.
                If dv_Genre.Count > 0 Then

                    '大ジャンル変更を保存（設定画面で編集）
                    If File.Exists(Path_Master_Genre_Main) Then File.Delete(Path_Master_Genre_Main)
                    Using sw As New StreamWriter(Path_Master_Genre_Main, True, enc_jis)
                        For i As Integer = 0 To dv_Genre.Count - 1
                            sw.WriteLine(dv_Genre(i).Item("GENRE_MAIN").ToString & "," & dv_Genre(i).Item("COLOR_MAIN").ToString)
                        Next
                    End Using
                End If

                '小ジャンル変更を保存（設定画面で編集）
                dv_Genre_Sub.RowFilter = ""
                ' The filter is cleared just above because a DataView yields only matching rows.
                ' With a filter still set from editing, only one main genre's sub genres would be
                ' written.
                If dv_Genre_Sub.Count > 0 Then
                    If File.Exists(Path_Master_Genre_Sub) Then File.Delete(Path_Master_Genre_Sub)
                    Using sw As New StreamWriter(Path_Master_Genre_Sub, True, enc_jis)
                        For i As Integer = 0 To dv_Genre_Sub.Count - 1
                            sw.WriteLine(dv_Genre_Sub(i).Item("GENRE_MAIN").ToString _
                                         & "," & dv_Genre_Sub(i).Item("GENRE_SUB").ToString _
                                         & "," & dv_Genre_Sub(i).Item("COLOR_SUB").ToString)
                        Next
                    End Using
                End If

                ' Yes, not OK, is the success result. If an exception occurs first, it is logged
                ' and the form closes with its previous DialogResult.
                Me.DialogResult = Windows.Forms.DialogResult.Yes
            End With

        Catch ex As Exception
            ClassMain.Write_Error("btn_OK_Click", ex.Message)
        End Try

        ' Close runs after success and after a caught exception, but not after the validation
        ' exits above.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Moves the selected channel up one place. It copies ary_ChannelList into a new list with the
    ''' selected item and the one above it swapped, then binds the new list.
    ''' </summary>
    Private Sub btn_ChannelUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ChannelUp.Click

        Dim cAry As New ArrayList
        Dim idx As Integer = 0

        Try

            idx = lib_UserChannel.SelectedIndex
            ' Index 0 cannot move and -1 means nothing is selected, so both return without any
            ' change.
            If idx < 1 Then Exit Sub

            ' With [A, B, C] and idx 2, slot 1 takes C and slot 2 takes B, giving [A, C, B].
            For i As Integer = 0 To ary_ChannelList.Count - 1
                If i = idx - 1 Then
                    cAry.Add(ary_ChannelList(i + 1))
                ElseIf i = idx Then
                    cAry.Add(ary_ChannelList(i - 1))
                Else
                    cAry.Add(ary_ChannelList(i))
                End If
            Next

            ary_ChannelList = cAry
            lib_UserChannel.DataSource = Nothing
            lib_UserChannel.DataSource = ary_ChannelList
            lib_UserChannel.DisplayMember = "Display"
            lib_UserChannel.ValueMember = "Value"
            flg_Config_Change = True

            ' Rebinding resets the selection, so it is set again to follow the moved item to its
            ' new index.
            lib_UserChannel.SelectedIndex = idx - 1

        Catch ex As Exception
            ClassMain.Write_Error("btn_ChannelUp_Click", ex.Message)
        End Try

    End Sub

#End Region

End Class
