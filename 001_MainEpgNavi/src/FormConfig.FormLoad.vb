' Builds the settings form's state when it loads: fixes the master, user-channel and plug-in paths
' under the assembly directory, then reads the channel, area and genre masters into DataViews.
' Each master line becomes one row: it is split on commas, and the area and channel readers put
' the source file name in front of the fields. Load then copies every saved value from cls_Config
' into its control, clamping some, replacing out-of-range ones with fixed defaults, and matching
' saved combo text against the lists. The steps run in one order inside a single Try. Paths must
' exist before the readers use them, and the act plug-in lists must be filled before the click
' combo boxes are built from them.
Imports System.Data
Imports System.IO
Imports System.Collections
Imports System.Net
Imports System.Net.Sockets
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D

Partial Public Class FormConfig
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Runs every step in one Try, so the first exception skips all later steps; controls already
    ''' set keep their new values and the rest keep their designer values.
    ''' </summary>
    Private Sub FormConfig_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            '描画関連設定
            Application.EnableVisualStyles()
            ' Double buffering with UserPaint and AllPaintingInWmPaint paints each frame off
            ' screen in one pass, and ResizeRedraw repaints the whole form on every resize rather
            ' than only the exposed strip.
            Me.SetStyle(ControlStyles.ResizeRedraw, True)
            Me.SetStyle(ControlStyles.DoubleBuffer, True)
            Me.SetStyle(ControlStyles.UserPaint, True)
            Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

            'ディレクトリ設定
            FormMain.Path_Master_Area = ClassMain.GetAssmblyDirecrtory() & "\master\area\"
            ' Read_dv_Area and Read_dv_Channel list files from these FormMain paths, so the paths
            ' are assigned before the master reads below.
            FormMain.Path_Master_Channel = ClassMain.GetAssmblyDirecrtory() & "\master\channel\"
            FormMain.Path_User_Channel = ClassMain.GetAssmblyDirecrtory() & "\user_channel.dat"
            ' genre_main.dat is read twice below: once by File_Parser into hash_Genre and once by
            ' Read_dv_Genre for the color grid.
            Path_Master_Genre_Main = ClassMain.GetAssmblyDirecrtory() & "\master\genre\genre_main.dat"
            Path_Master_Genre_Sub = ClassMain.GetAssmblyDirecrtory() & "\master\genre\genre_sub.dat"
            ' A plug-in started by a path with "\" under Mono misses its own .exe.config, so these
            ' take the native separator, as the guide's do.
            Path_Plugin_ActEpg = (ClassMain.GetAssmblyDirecrtory() & "\plugin\act_epg\").Replace("\", Path.DirectorySeparatorChar)
            Path_Plugin_ActRec = (ClassMain.GetAssmblyDirecrtory() & "\plugin\act_rec\").Replace("\", Path.DirectorySeparatorChar)
            Path_Plugin_Getepg = (ClassMain.GetAssmblyDirecrtory() & "\plugin\get_epg\").Replace("\", Path.DirectorySeparatorChar)
            Path_Plugin_Getrec = (ClassMain.GetAssmblyDirecrtory() & "\plugin\get_rec\").Replace("\", Path.DirectorySeparatorChar)

            'マスタ読み込み
            dv_UserChannel = ClassMain.Read_dv_UserChannel(FormMain.Path_User_Channel)
            ' Sorting by the SORT column comes before Read_UserChannel, which walks the view by
            ' index, so the list box shows channels in SORT order.
            dv_UserChannel.Sort = "SORT"
            hash_Genre = ClassMain.File_Parser(Path_Master_Genre_Main, ",")
            Read_UserChannel()
            Get_AreaMasterFile()
            dv_Area = Read_dv_Area()
            dv_Channel = Read_dv_Channel()
            dv_Genre = Read_dv_Genre()
            dv_Genre_Sub = Read_dv_Genre_Sub()

            ' Setting SelectedIndex to 0 on an empty ComboBox would throw, so an empty area folder
            ' leaves the box unselected.
            If cmb_AreaFile.Items.Count > 0 Then
                cmb_AreaFile.SelectedIndex = 0
            End If

            ' The click combo boxes further down are built from the checked items of clb_ActEpg
            ' and clb_ActRec as they stand after these calls, so this order matters.
            Get_GetEpgPlugin()
            Get_GetRecPlugin()
            Get_ActEpgPlugin()
            Get_ActRecPlugin()

            '設定値の反映
            '表示設定
            chk_IconVisible.Checked = cls_Config.chk_IconVisible
            chk_TimeVisible.Checked = cls_Config.chk_TimeVisible
            ' Exactly one of the two format radios ends up checked; any value other than True
            ' selects the minutes-only option.
            If cls_Config.rbo_HHMM = True Then
                rbo_HHMM.Checked = True
                rbo_MM.Checked = False
            Else
                rbo_HHMM.Checked = False
                rbo_MM.Checked = True
            End If

            ' Text and items are cleared first so the saved name is assigned to an empty box, and
            ' BeginUpdate/EndUpdate hold redrawing while every installed family name is added.
            With fnt_Time
                .Text = ""
                .Items.Clear()
                .BeginUpdate()

                Dim fc As New Drawing.Text.InstalledFontCollection
                For Each font As FontFamily In fc.Families
                    .Items.Add(font.Name)
                Next

                .EndUpdate()
                ' A saved font that is not installed stays as typed text, and drawing falls back
                ' to a font the system has (the first family can be a symbol font under Mono).
                .Text = cls_Config.fnt_Time
            End With
            chk_TimeBold.Checked = cls_Config.chk_TimeBold
            ' A saved size outside the control's Minimum..Maximum is clamped to the nearest limit,
            ' so the control is never given a value it would reject.
            nud_Time.Value = Math.Max(nud_Time.Minimum, Math.Min(nud_Time.Maximum, CDec(cls_Config.nud_Time)))
            ' Each color button gets its own fallback argument for Get_Color: Black here, Blue for
            ' the title, Gray for the detail text and Black for the task tray font.
            cbtn_Time.SelectedColor = ClassMain.Get_Color(cls_Config.cbtn_Time, Color.Black)

            With fnt_Title
                .Text = ""
                .Items.Clear()
                .BeginUpdate()

                Dim fc As New Drawing.Text.InstalledFontCollection
                For Each font As FontFamily In fc.Families
                    .Items.Add(font.Name)
                Next

                .EndUpdate()
                .Text = cls_Config.fnt_Title
            End With
            chk_TitleBold.Checked = cls_Config.chk_TitleBold
            ' CDec converts the saved size because NumericUpDown.Value is Decimal; with limits of
            ' 6 to 72, for example, a saved 100 becomes Min(72, 100) = 72, and a saved 2 becomes
            ' Max(6, 2) = 6.
            nud_Title.Value = Math.Max(nud_Title.Minimum, Math.Min(nud_Title.Maximum, CDec(cls_Config.nud_Title)))
            cbtn_Title.SelectedColor = ClassMain.Get_Color(cls_Config.cbtn_Title, Color.Blue)

            chk_DetailVisible.Checked = cls_Config.chk_DetailVisible
            With fnt_Detail
                .Text = ""
                .Items.Clear()
                .BeginUpdate()

                Dim fc As New Drawing.Text.InstalledFontCollection
                For Each font As FontFamily In fc.Families
                    .Items.Add(font.Name)
                Next

                .EndUpdate()
                .Text = cls_Config.fnt_Detail
            End With
            chk_DetailBold.Checked = cls_Config.chk_DetailBold
            nud_Detail.Value = Math.Max(nud_Detail.Minimum, Math.Min(nud_Detail.Maximum, CDec(cls_Config.nud_Detail)))
            cbtn_Detail.SelectedColor = ClassMain.Get_Color(cls_Config.cbtn_Detail, Color.Gray)

            With fnt_TimeLabel
                .Text = ""
                .Items.Clear()
                .BeginUpdate()

                Dim fc As New Drawing.Text.InstalledFontCollection
                For Each font As FontFamily In fc.Families
                    .Items.Add(font.Name)
                Next

                .EndUpdate()
                .Text = cls_Config.fnt_TimeLabel
            End With
            ' The time label only has font and size settings here, with no bold or color control.
            nud_TimeLabel.Value = Math.Max(nud_TimeLabel.Minimum, Math.Min(nud_TimeLabel.Maximum, CDec(cls_Config.nud_TimeLabel)))

            With fnt_ChannelLabel
                .Text = ""
                .Items.Clear()
                .BeginUpdate()

                Dim fc As New Drawing.Text.InstalledFontCollection
                For Each font As FontFamily In fc.Families
                    .Items.Add(font.Name)
                Next

                .EndUpdate()
                .Text = cls_Config.fnt_ChannelLabel
            End With

            ' The list starts with one fixed entry at index 0, followed by each checked act
            ' plug-in in checked order; index 0 is the default until the saved name is matched
            ' further down.
            cmb_ProgramClick.Items.Add("何もしない")
            For cntActEpg As Integer = 0 To clb_ActEpg.CheckedItems.Count - 1
                cmb_ProgramClick.Items.Add(clb_ActEpg.CheckedItems.Item(cntActEpg).ToString)
            Next
            cmb_ProgramClick.SelectedIndex = 0

            cmb_ReservedClick.Items.Add("何もしない")
            For cntActRec As Integer = 0 To clb_ActRec.CheckedItems.Count - 1
                cmb_ReservedClick.Items.Add(clb_ActRec.CheckedItems.Item(cntActRec).ToString)
            Next
            cmb_ReservedClick.SelectedIndex = 0

            nud_ChannelLabel.Value = Math.Max(nud_ChannelLabel.Minimum, Math.Min(nud_ChannelLabel.Maximum, CDec(cls_Config.nud_ChannelLabel)))

            '画面
            rbo_FormStyleSystem.Checked = cls_Config.rbo_FormStyleSystem
            rbo_FormStyle2007.Checked = cls_Config.rbo_FormStyle2007
            rbo_WindowSizeRecord.Checked = cls_Config.rbo_WindowSizeRecord
            rdo_WindowSizeFix.Checked = cls_Config.rdo_WindowSizeFix

            ' Unlike the font sizes, which are clamped, these values are checked against a range
            ' and replaced whole when they fall outside it: a saved height of 50 becomes 600, not
            ' 100.
            If cls_Config.nud_WindowSizeHeight >= 100 And cls_Config.nud_WindowSizeHeight <= 9999 Then
                nud_WindowSizeHeight.Value = cls_Config.nud_WindowSizeHeight
            Else
                nud_WindowSizeHeight.Value = 600
            End If

            If cls_Config.nud_WindowSizeWidth >= 100 And cls_Config.nud_WindowSizeWidth <= 9999 Then
                nud_WindowSizeWidth.Value = cls_Config.nud_WindowSizeWidth
            Else
                nud_WindowSizeWidth.Value = 600
            End If

            If cls_Config.nud_WidthChannel >= 50 And cls_Config.nud_WidthChannel <= 300 Then
                nud_WidthChannel.Value = cls_Config.nud_WidthChannel
            Else
                nud_WidthChannel.Value = 110
            End If

            ' Minute width accepts 1 to 4 and otherwise falls back to 2.
            If cls_Config.nud_Width1min >= 1 And cls_Config.nud_Width1min <= 4 Then
                nud_Width1min.Value = cls_Config.nud_Width1min
            Else
                nud_Width1min.Value = 2
            End If

            rbo_ViewTypeColumn.Checked = cls_Config.rbo_ViewTypeColumn
            rbo_ViewTypeRow.Checked = cls_Config.rbo_ViewTypeRow
            chk_Scroll.Checked = cls_Config.chk_Scroll

            '機能
            chk_ToolTip.Checked = cls_Config.chk_ToolTip

            If cls_Config.nud_ToolTipTime >= 100 And cls_Config.nud_ToolTipTime <= 30000 Then
                nud_ToolTipTime.Value = cls_Config.nud_ToolTipTime
            Else
                nud_ToolTipTime.Value = 500
            End If

            '表示時間(ミリ秒)
            If cls_Config.nud_ToolTipDelTime >= 100 And cls_Config.nud_ToolTipDelTime <= 30000 Then
                nud_ToolTipDelTime.Value = cls_Config.nud_ToolTipDelTime
            Else
                nud_ToolTipDelTime.Value = 5000
            End If

            ' nud_FileDelete, nud_Popup, nud_AutoDataGet, nud_TaskTrayPopup and nud_Twitter all
            ' take 0 when the saved value falls outside their range, so a saved 0 also loads as 0.
            If cls_Config.nud_FileDelete >= 1 And cls_Config.nud_FileDelete <= 100 Then
                nud_FileDelete.Value = cls_Config.nud_FileDelete
            Else
                nud_FileDelete.Value = 0
            End If

            If cls_Config.nud_Popup >= 1 And cls_Config.nud_Popup <= 30 Then
                nud_Popup.Value = cls_Config.nud_Popup
            Else
                nud_Popup.Value = 0
            End If

            chk_StartupGetEpg.Checked = cls_Config.chk_StartupGetEpg
            chk_StartupGetRec.Checked = cls_Config.chk_StartupGetRec
            chk_StartupGetEpgOnce.Checked = cls_Config.chk_StartupGetEpgOnce
            chk_TaskBar.Checked = cls_Config.chk_TaskBar
            chk_TaskTray.Checked = cls_Config.chk_TaskTray
            chk_TimeLabel.Checked = cls_Config.chk_TimeLabel
            chk_ChannelLabel.Checked = cls_Config.chk_ChannelLabel
            chk_ChannelLabelBR.Checked = cls_Config.chk_ChannelLabelBR

            '番組左クリックコンボボックス
            For cntCmbProgramClick As Integer = 0 To cmb_ProgramClick.Items.Count - 1
                ' InStr tests containment, not equality, so the first item whose text contains the
                ' saved name is selected; if none matches, the index 0 set earlier stays.
                If InStr(cmb_ProgramClick.Items.Item(cntCmbProgramClick), cls_Config.cmb_ProgramClick) > 0 Then
                    cmb_ProgramClick.SelectedIndex = cntCmbProgramClick
                    Exit For
                End If
            Next

            '予約済み左クリックコンボボックス
            For cntCmbReservedClick As Integer = 0 To cmb_ReservedClick.Items.Count - 1
                If InStr(cmb_ReservedClick.Items.Item(cntCmbReservedClick), cls_Config.cmb_ReservedClick) > 0 Then
                    cmb_ReservedClick.SelectedIndex = cntCmbReservedClick
                    Exit For
                End If
            Next

            ' The schedule text is copied as is, with no check of its contents.
            txt_ScheduleGet.Text = cls_Config.txt_ScheduleGet

            If cls_Config.nud_AutoDataGet >= 1 And cls_Config.nud_AutoDataGet <= 3600 Then
                nud_AutoDataGet.Value = cls_Config.nud_AutoDataGet
            Else
                nud_AutoDataGet.Value = 0
            End If

            If cls_Config.nud_TaskTrayPopup >= 1 And cls_Config.nud_TaskTrayPopup <= 1000000 Then
                nud_TaskTrayPopup.Value = cls_Config.nud_TaskTrayPopup
            Else
                nud_TaskTrayPopup.Value = 0
            End If

            ' Reserve opacity keeps a saved 0 to 255 and otherwise uses 64; task tray opacity
            ' below keeps 0 to 100 and otherwise uses 90.
            If cls_Config.nud_ReserveOpacity >= 0 And cls_Config.nud_ReserveOpacity <= 255 Then
                nud_ReserveOpacity.Value = cls_Config.nud_ReserveOpacity
            Else
                nud_ReserveOpacity.Value = 64
            End If

            If cls_Config.nud_TaskTrayOpacity >= 0 And cls_Config.nud_TaskTrayOpacity <= 100 Then
                nud_TaskTrayOpacity.Value = cls_Config.nud_TaskTrayOpacity
            Else
                nud_TaskTrayOpacity.Value = 90
            End If

            rbo_TabMulti.Checked = cls_Config.rbo_TabMulti
            rbo_TabScroll.Checked = cls_Config.rbo_TabScroll

            '予約または録画中の色
            If cls_Config.txt_ReserveRunColor = "" Then
                cls_Config.txt_ReserveRunColor = "666666"
            End If
            pnl_ReserveRunColor.BackColor = ClassMain.Get_Color(cls_Config.txt_ReserveRunColor, System.Drawing.ColorTranslator.FromHtml("#" + "666666"))
            ' The text box shows the string Get_ColorStr makes from the panel's color rather than
            ' the raw saved string, so the two controls always agree.
            txt_ReserveRunColor.Text = ClassMain.Get_ColorStr(pnl_ReserveRunColor.BackColor)

            If cls_Config.txt_TaskTrayBackColor = "" Then
                cls_Config.txt_TaskTrayBackColor = "DDFFFF"
            End If
            pnl_TaskTrayBackColor.BackColor = ClassMain.Get_Color(cls_Config.txt_TaskTrayBackColor, System.Drawing.ColorTranslator.FromHtml("#" + "DDFFFF"))
            txt_TaskTrayBackColor.Text = ClassMain.Get_ColorStr(pnl_TaskTrayBackColor.BackColor)

            cbtn_TaskTrayFontColor.SelectedColor = ClassMain.Get_Color(cls_Config.cbtn_TaskTrayFontColor, Color.Black)

            chk_FinishMessage.Checked = cls_Config.chk_FinishMessage
            chk_ScrollInertia.Checked = cls_Config.chk_ScrollInertia

            'ジャンルマスタ反映
            dgv_GenreColor.DataSource = dv_Genre
            dgv_GenreColorSub.DataSource = dv_Genre_Sub

            '取得日数
            cmb_GetEpgDays.SelectedIndex = cls_Config.cmb_GetEpgDays - 1

            chk_ActEpgGetRec.Checked = cls_Config.chk_ActEpgGetRec

            'マウスカーソル
            chk_MouseCursor.Checked = cls_Config.chk_MouseCursor

            chk_HttpServer.Checked = cls_Config.chk_HttpServer

            ' Every address that DNS returns for this host name is listed as text; if resolution
            ' throws, the remaining settings are not loaded.
            Dim strHostName As String = System.Net.Dns.GetHostName()
            'ホスト名からIPアドレスを求める
            Dim ipHdrs As System.Net.IPAddress() = System.Net.Dns.GetHostAddresses(strHostName)

            For Each IpAdr As IPAddress In ipHdrs
                cmb_HttpIp.Items.Add(IpAdr.ToString)
            Next
            ' The saved IP is selected if it is in the list; otherwise the first address stays
            ' selected and is written back to cls_Config.txt_HttpIP, and with no addresses neither
            ' happens.
            Dim httpIpCheck As Boolean = False
            If cmb_HttpIp.Items.Count > 0 Then
                cmb_HttpIp.SelectedIndex = 0

                For httpIp As Integer = 0 To cmb_HttpIp.Items.Count - 1
                    If cmb_HttpIp.Items(httpIp) = cls_Config.txt_HttpIP Then
                        cmb_HttpIp.SelectedIndex = httpIp
                        httpIpCheck = True
                        Exit For
                    End If
                Next

                If httpIpCheck = False Then
                    cls_Config.txt_HttpIP = cmb_HttpIp.Items(0)
                End If
            End If

            ' Any text IsNumeric accepts is copied as the port, with no check against the valid
            ' port range; anything else shows 8080.
            If IsNumeric(cls_Config.txt_HttpPort) Then
                txt_HttpPort.Text = cls_Config.txt_HttpPort
            Else
                txt_HttpPort.Text = "8080"
            End If

            txt_HttpPassword.Text = cls_Config.txt_HttpPassword
            ' The HTTP timeout accepts 60 to 100000 and otherwise falls back to 300.
            If cls_Config.nud_HttpTimeout >= 60 And cls_Config.nud_HttpTimeout <= 100000 Then
                nud_HttpTimeOut.Value = cls_Config.nud_HttpTimeout
            Else
                nud_HttpTimeOut.Value = 300
            End If

            chk_Twitter.Checked = cls_Config.chk_Twitter

            If cls_Config.nud_Twitter >= 1 And cls_Config.nud_Twitter <= 30 Then
                nud_Twitter.Value = cls_Config.nud_Twitter
            Else
                nud_Twitter.Value = 0
            End If

            txt_TwitterID.Text = cls_Config.txt_TwitterID
            txt_TwitterPassword.Text = cls_Config.txt_TwitterPassword
            txt_TwitterPost.Text = cls_Config.txt_TwitterPost
        Catch ex As Exception
            ' The method name is passed with the message so the logged error shows which step of
            ' loading failed.
            ClassMain.Write_Error("FormConfig_Load", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads every .dat file in the area folder into one table; for a file a.dat with the line X,Y,
    ''' the row is a.dat, X, Y. On any error the view stays Nothing and is returned.
    ''' </summary>
    Private Function Read_dv_Area() As DataView
        Dim r1 As DataRow '行
        Dim dt1 As New DataTable
        Dim ary As New ArrayList
        Dim dv1 As DataView = Nothing

        Try
            'テーブル作成
            dt1.Columns.Add(New DataColumn("AREA_FILENAME", GetType(String)))
            dt1.Columns.Add(New DataColumn("AREA_CODE", GetType(String)))
            dt1.Columns.Add(New DataColumn("NAME", GetType(String)))

            'フォルダ内ファイル取得
            Dim paths() As String = Directory.GetFiles(FormMain.Path_Master_Area, "*.dat")
            ary.AddRange(paths)
            For Each file As String In ary
                ' The files come from GetFiles, so they already exist; they are opened read-only
                ' and decoded with enc_jis.
                Using fs As New FileStream(file, FileMode.OpenOrCreate, FileAccess.Read)
                    Using sr As New StreamReader(fs, enc_jis)
                        Do Until sr.EndOfStream
                            Dim strAddData As String = Path.GetFileName(file) & "," & sr.ReadLine

                            ' ItemArray fills columns in order: a line with more fields than the
                            ' table has columns throws and returns Nothing, while a shorter line
                            ' leaves the last columns at their default value.
                            Dim annualArray As Array = strAddData.Split(",")
                            ' データテーブルに行(列)を追加する
                            r1 = dt1.NewRow
                            ' 作成した行に配列を追加する
                            r1.ItemArray = annualArray
                            ' データテーブルに追加する
                            dt1.Rows.Add(r1)
                        Loop
                    End Using
                End Using
            Next

            dv1 = New DataView(dt1)
        Catch ex As Exception
            ClassMain.Write_Error("Read_dv_Area", ex.Message)
        End Try

        Return dv1
    End Function

    ''' <summary>
    ''' Follows the same pattern as Read_dv_Area over the channel folder: the file name fills
    ''' CHANNEL_FILENAME, and the seven comma fields of each line fill the remaining columns in
    ''' declared order.
    ''' </summary>
    Private Function Read_dv_Channel() As DataView
        Dim r2 As DataRow '行
        Dim dt2 As New DataTable
        Dim ary As New ArrayList
        Dim dv2 As DataView = Nothing

        Try
            'テーブル作成
            dt2.Columns.Add(New DataColumn("CHANNEL_FILENAME", GetType(String)))
            dt2.Columns.Add(New DataColumn("CHANNEL_CODE", GetType(String)))
            dt2.Columns.Add(New DataColumn("AREA_FILENAME", GetType(String)))
            dt2.Columns.Add(New DataColumn("AREA_CODE", GetType(String)))
            dt2.Columns.Add(New DataColumn("CHANNEL_NUM", GetType(String)))
            dt2.Columns.Add(New DataColumn("CHANNEL_NAME", GetType(String)))
            dt2.Columns.Add(New DataColumn("REMOCON_CODE", GetType(String)))
            dt2.Columns.Add(New DataColumn("URL", GetType(String)))

            'フォルダ内ファイル取得
            Dim paths() As String = Directory.GetFiles(FormMain.Path_Master_Channel, "*.dat")
            ary.AddRange(paths)
            For Each file As String In ary
                Using fs As New FileStream(file, FileMode.OpenOrCreate, FileAccess.Read)
                    Using sr As New StreamReader(fs, enc_jis)
                        Do Until sr.EndOfStream
                            Dim strAddData As String = Path.GetFileName(file) & "," & sr.ReadLine

                            Dim annualArray As Array = strAddData.Split(",")
                            ' データテーブルに行(列)を追加する
                            r2 = dt2.NewRow
                            ' 作成した行に配列を追加する
                            r2.ItemArray = annualArray
                            ' データテーブルに追加する
                            dt2.Rows.Add(r2)
                        Loop
                    End Using
                End Using
            Next

            dv2 = New DataView(dt2)
        Catch ex As Exception
            ClassMain.Write_Error("Read_dv_Channel", ex.Message)
        End Try

        Return dv2
    End Function

    ''' <summary>
    ''' Reads genre_main.dat with no file-name prefix, so each line's two fields fill GENRE_MAIN and
    ''' COLOR_MAIN directly.
    ''' </summary>
    Private Function Read_dv_Genre() As DataView
        Dim r4 As DataRow '行
        Dim dt4 As New DataTable
        Dim dv4 As DataView = Nothing

        Try
            'テーブル作成
            dt4.Columns.Add(New DataColumn("GENRE_MAIN", GetType(String)))
            dt4.Columns.Add(New DataColumn("COLOR_MAIN", GetType(String)))

            ' OpenOrCreate creates genre_main.dat empty when it is missing but its folder exists,
            ' which gives a view with no rows rather than an error.
            Using fs As New FileStream(Path_Master_Genre_Main, FileMode.OpenOrCreate, FileAccess.Read)
                Using sr As New StreamReader(fs, enc_jis)
                    Do Until sr.EndOfStream
                        Dim strAddData As String = sr.ReadLine

                        Dim annualArray As Array = strAddData.Split(",")
                        ' データテーブルに行(列)を追加する
                        r4 = dt4.NewRow
                        ' 作成した行に配列を追加する
                        r4.ItemArray = annualArray
                        ' データテーブルに追加する
                        dt4.Rows.Add(r4)
                    Loop
                End Using
            End Using

            dv4 = New DataView(dt4)
        Catch ex As Exception
            ClassMain.Write_Error("Read_dv_Genre", ex.Message)
        End Try

        Return dv4
    End Function

    ''' <summary>
    ''' Reads genre_sub.dat the same way, with each line giving the main genre, the sub genre and
    ''' the sub color in that order.
    ''' </summary>
    Private Function Read_dv_Genre_Sub() As DataView
        Dim r8 As DataRow '行
        Dim dt8 As New DataTable
        Dim dv8 As DataView = Nothing

        Try
            'テーブル作成
            dt8.Columns.Add(New DataColumn("GENRE_MAIN", GetType(String)))
            dt8.Columns.Add(New DataColumn("GENRE_SUB", GetType(String)))
            dt8.Columns.Add(New DataColumn("COLOR_SUB", GetType(String)))

            Using fs As New FileStream(Path_Master_Genre_Sub, FileMode.OpenOrCreate, FileAccess.Read)
                Using sr As New StreamReader(fs, enc_jis)
                    Do Until sr.EndOfStream
                        Dim strAddData As String = sr.ReadLine

                        Dim annualArray As Array = strAddData.Split(",")
                        ' データテーブルに行(列)を追加する
                        r8 = dt8.NewRow
                        ' 作成した行に配列を追加する
                        r8.ItemArray = annualArray
                        ' データテーブルに追加する
                        dt8.Rows.Add(r8)
                    Loop
                End Using
            End Using

            dv8 = New DataView(dt8)
        Catch ex As Exception
            ClassMain.Write_Error("Read_dv_Genre_Sub", ex.Message)
        End Try

        Return dv8
    End Function

    ''' <summary>
    ''' Appends one ChannelList per row of the sorted dv_UserChannel to ary_ChannelList, showing
    ''' CHANNEL_NAME with the value from Return_dv_UserChannel; an empty view leaves the list box
    ''' untouched.
    ''' </summary>
    Private Sub Read_UserChannel()
        Try
            For cnt As Integer = 0 To dv_UserChannel.Count - 1
                ' An ArrayList raises no change notification, so the data source is cleared and
                ' set again after each add to make the list box show the new item.
                lib_UserChannel.DataSource = Nothing
                ary_ChannelList.Add(New ChannelList(dv_UserChannel(cnt)("CHANNEL_NAME"), Return_dv_UserChannel(dv_UserChannel, cnt)))
                lib_UserChannel.DataSource = ary_ChannelList
                lib_UserChannel.DisplayMember = "Display"
                lib_UserChannel.ValueMember = "Value"
            Next
        Catch ex As Exception
            ClassMain.Write_Error("Read_UserChannel", ex.Message)
        End Try
    End Sub

End Class
