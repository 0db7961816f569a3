' Turns the loaded settings into drawing objects, grid sizes, channel lists, program and
' reservation views, tabs and a freshly sized PictureBox canvas for the program guide, then calls
' the tab-change handler directly to draw the selected page. InitConfig reads cls_Config, which
' Check_Config fills either with built-in defaults or by deserializing the XML settings file.
' Create_Tab (one tab per day that has data) and Create_ChannelTab (one tab per channel row) both
' rebuild tbp_TabPage and m_TabPageCount and reselect the tab whose Name matches the one open
' before. On close, window geometry goes back into cls_Config, the settings are serialized to XML,
' and EPG data files older than the configured number of days are deleted.
Option Explicit On
Option Strict On
Imports System
Imports System.IO
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Collections
Partial Public Class FormMain
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm
#Region "form"
    ''' <summary>
    ''' FormMain 初期化処理です。
    ''' </summary>
    ''' <remarks>FormMain 初期表示時に呼びます。
    ''' </remarks>
    Private Sub InitConfig()
        Dim i As Integer
        Try
            '枠色・フォント・色の作成
            pen_Program = New Pen(Color.Gray, 1)
            pen_BeforeSelect = New Pen(Color.White, 2)
            pen_CurrentSelect = New Pen(Color.Red, 2)
            ' Each brush and font is rebuilt from cls_Config on every call, and Get_Color receives
            ' both the configured value and a default colour for that text kind.
            brs_Time = New SolidBrush(Get_Color(cls_Config.cbtn_Time, Color.Black))
            If cls_Config.chk_TimeBold Then
                ' The bold checkbox only picks FontStyle.Bold or Regular; face name and point size
                ' always come from the matching fnt_ and nud_ settings.
                fnt_Time = New Font(cls_Config.fnt_Time, cls_Config.nud_Time, FontStyle.Bold)
            Else
                fnt_Time = New Font(cls_Config.fnt_Time, cls_Config.nud_Time, FontStyle.Regular)
            End If
            brs_Title = New SolidBrush(Get_Color(cls_Config.cbtn_Title, Color.Blue))
            If cls_Config.chk_TitleBold Then
                fnt_Title = New Font(cls_Config.fnt_Title, cls_Config.nud_Title, FontStyle.Bold)
            Else
                fnt_Title = New Font(cls_Config.fnt_Title, cls_Config.nud_Title, FontStyle.Regular)
            End If
            brs_Detail = New SolidBrush(Get_Color(cls_Config.cbtn_Detail, Color.Gray))
            If cls_Config.chk_DetailBold Then
                fnt_Detail = New Font(cls_Config.fnt_Detail, cls_Config.nud_Detail, FontStyle.Bold)
            Else
                fnt_Detail = New Font(cls_Config.fnt_Detail, cls_Config.nud_Detail, FontStyle.Regular)
            End If

            '番組欄設定
            Channel_Width = cls_Config.nud_WidthChannel
            ' The per-minute value sets the vertical scale of the grid; with the default of 2,
            ' OneHour_Height is 120 and the full day canvas is 120 * 24 = 2880 pixels tall.
            OneMin_Height = cls_Config.nud_Width1min
            OneHour_Height = OneMin_Height * 60

            'Config値のコピー
            cfg_TimeVisible = cls_Config.chk_TimeVisible
            cfg_IconVisible = cls_Config.chk_IconVisible


            'プラグイン 記憶
            Get_Epg_Plugin()
            ' Both Get_ calls run before the Act_ calls, so both plugin kinds are handled before
            ' either is run.
            Get_Rec_Plugin()

            'プラグイン 実行
            Act_Epg_Plugin()
            Act_Rec_Plugin()

            'チャンネル 読込
            If dv_UserChannel IsNot Nothing Then dv_UserChannel.Dispose()
            ' The previous channel view is disposed first, so a repeated call does not keep the
            ' old one alive.
            dv_UserChannel = Read_dv_UserChannel(Path_User_Channel)
            dv_UserChannel.Sort = "SORT" '遅いので設定変更時のみ
            ' Both collections are rebuilt from scratch in SORT order, so ary_ChannelCode keeps
            ' the display order of channels.
            ary_ChannelCode.Clear()
            hash_ChannelName.Clear()
            For i = 0 To dv_UserChannel.Count - 1
                ' A Hashtable lookup of a missing key gives Nothing, so only the first row for
                ' each CHANNEL_CODE is kept; a duplicate code adds neither a second name nor a
                ' second position.
                If hash_ChannelName(dv_UserChannel(i)("CHANNEL_CODE")) Is Nothing Then
                    hash_ChannelName.Add(dv_UserChannel(i)("CHANNEL_CODE"), dv_UserChannel(i)("CHANNEL_NAME"))
                    ary_ChannelCode.Add(dv_UserChannel(i)("CHANNEL_CODE"))
                End If
            Next i

            '現在の番組表オープン
            If dv_Program IsNot Nothing Then dv_Program.Dispose()
            If dv_TodayProgram IsNot Nothing Then dv_TodayProgram.Dispose()
            ' Hours 0 to 4 still belong to the previous broadcast day, so at 03:30 the file for
            ' yesterday's yyMMdd is opened; from 05:00 today's file is used.
            If Now.Hour >= 0 And Now.Hour <= 4 Then
                ' dv_Program and dv_TodayProgram are read by separate calls, so they are separate
                ' views that start on the same day.
                dv_Program = Read_dv_Program(Format(Now.AddDays(-1).Date, "yyMMdd"), Path_Data_Epg)
                dv_TodayProgram = Read_dv_Program(Format(Now.AddDays(-1).Date, "yyMMdd"), Path_Data_Epg)
            Else
                dv_Program = Read_dv_Program(Format(Now.Date, "yyMMdd"), Path_Data_Epg)
                dv_TodayProgram = Read_dv_Program(Format(Now.Date, "yyMMdd"), Path_Data_Epg)
            End If

            '予約表オープン
            If dv_Reserved IsNot Nothing Then dv_Reserved.Dispose()
            dv_Reserved = Read_dv_Reserved(Path_Data_Rec)
            '当日予約の抽出
            If dv_TodayReserved IsNot Nothing Then dv_TodayReserved.Dispose()
            ' Today's reservations are taken from dv_Reserved, so this has to follow the line that
            ' reads it.
            dv_TodayReserved = Read_dv_TodayReserved(dv_Reserved)

            'タブ表示
            Create_Tab()

            '番組欄表示
            If (cfg_TimeVisible = False) And (cfg_IconVisible = False) Then
                'Do Nothing
            Else
                ' Get_Icon runs only when the time or the icon display is turned on; with both off
                ' it is skipped.
                Get_Icon()
            End If
            ' The old canvas is disposed and the panel emptied before a new PictureBox takes its
            ' place.
            If pb_Program IsNot Nothing Then pb_Program.Dispose()
            pnl_ProgramMain.Controls.Clear()

            pb_Program = New PictureBox
            pnl_ProgramMain.Controls.Add(pb_Program)
            pb_Program.Location = New Point(0, 0)
            ' Width is channels times column width, less one pixel per channel, plus two; with 10
            ' channels at the default 110 this gives 1100 - 10 + 2 = 1092 pixels.
            pb_Program.Size = _
                New Size(dv_UserChannel.Count * Channel_Width - dv_UserChannel.Count + 2, OneHour_Height * 24)
            ' These handlers are attached to the new PictureBox only, so earlier canvases do not
            ' add duplicates.
            AddHandler pb_Program.MouseDown, AddressOf pb_Program_MouseDown
            AddHandler pb_Program.MouseMove, AddressOf pb_Program_MouseMove
            AddHandler pb_Program.MouseUp, AddressOf pb_Program_MouseUp
            AddHandler pb_Program.Click, AddressOf pb_Program_Click
            AddHandler pb_Program.DoubleClick, AddressOf pb_Program_DoubleClick
            AddHandler pb_Program.MouseLeave, AddressOf pb_Program_MouseLeave
            AddHandler pb_Program.MouseHover, AddressOf pb_Program_MouseHover
            ' Removing first keeps a single MouseWheel subscription on the form when InitConfig
            ' runs again; removing a handler that is not attached has no effect.
            RemoveHandler Me.MouseWheel, AddressOf frm_Main_MouseWheel
            AddHandler Me.MouseWheel, AddressOf frm_Main_MouseWheel

            '背景イメージ作成
            If img_Program IsNot Nothing Then img_Program.Dispose()
            ' The background bitmap uses the same width and height formula as pb_Program, so the
            ' two stay the same size.
            img_Program = _
                New Bitmap(dv_UserChannel.Count * Channel_Width - dv_UserChannel.Count + 2, OneHour_Height * 24)

            'ジャンル コンボボックス作成
            Make_Genre_ComboBox()

            '検索キーワード 履歴読込
            Read_KeywordHistory()

            '起動時週間表示モード解除
            Week_Mode = False

            'データチェック（タブがない場合はデータなしと判断）
            If tbp_TabPage Is Nothing Then
                ' tbp_TabPage stays Nothing only while Create_Tab has never created a page, which
                ' InitConfig treats as having no EPG data.
                If MessageBox.Show("データが存在しませんでした。" & ControlChars.CrLf & "今すぐ取得しますか？", _
                                   "取得確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                    mnu_GetEpg_Auto_Thread()
                End If
            End If

            'タブ変更イベント発動
            If tbp_TabPage IsNot Nothing Then
                ' pnl_Main is placed on the selected page, whichever day that is; Create_Tab adds
                ' it only when the first day's page exists.
                tbp_TabPage(tab_Main.SelectedIndex).Controls.Add(pnl_Main)
                If pb_Program IsNot Nothing Then pb_Program.Controls.Clear()

                '保険
                GC.Collect()

                ' The handler is called directly, and EventArgs.Empty takes the place of the
                ' sender. The handler must not rely on sender being a control. It redraws only a
                ' changed day, and the canvas above is new, so the day is cleared first.
                Current_Date = ""
                tab_Main_SelectedIndexChanged(EventArgs.Empty, EventArgs.Empty)
            End If

            'タスクバー設定とか
            If (cls_Config.chk_TaskBar = False) And (cls_Config.chk_TaskTray = False) Then
                ' When both the taskbar button and the tray icon are off, both are turned back on
                ' and saved in cls_Config, so the window stays reachable.
                cls_Config.chk_TaskBar = True
                cls_Config.chk_TaskTray = True
                Me.ShowInTaskbar = True
                NotifyIcon1.Visible = True
            Else
                If cls_Config.chk_TaskBar = True Then Me.ShowInTaskbar = True Else Me.ShowInTaskbar = False
                If cls_Config.chk_TaskTray = True Then NotifyIcon1.Visible = True Else NotifyIcon1.Visible = False
            End If

            ' タイマースタート(1分)
            Timer2.Interval = 60000
            ' Timer2 is started only after the views, tabs and canvas above have been built.
            Timer2.Enabled = True

            'タスクバーとかの処理が終わったらフォームに一旦フォーカスをあてる
            Now_Focus()

            '初期カレント日付セット
            If tbp_TabPage IsNot Nothing Then
                ' Current_Date takes the yyMMdd tab name, while CurrentDay is yyyyMMdd with the
                ' same 05:00 cutoff through AddHours(-5); at 04:59 it still gives the previous
                ' day.
                Current_Date = tbp_TabPage(tab_Main.SelectedIndex).Name
                CurrentDay = Format(Now.AddHours(-5), "yyyyMMdd")
            End If

            Me.BringToFront()
            ' FormMain_FormClosed saves settings only while this flag is False; if an exception
            ' occurs earlier in InitConfig, this line is skipped.
            FormLoad_Flag = False

        Catch ex As Exception
            ' Any exception stops the remaining steps; it is only logged, and no message is shown.
            Write_Error("InitConfig", ex.Message)
        End Try
    End Sub
    '''<summary>
    ''' FormMain終了イベント
    ''' </summary>
    ''' <remarks>
    ''' FormMain終了時に呼ばれます。
    ''' 通知アイコンの破棄・設定データの書き込み・過去データファイルの削除 を行います。</remarks>
    Private Sub FormMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Dim ary As ArrayList
        Dim strs() As String
        Dim str As String
        Dim baseday As DateTime
        Dim sl As SortedList
        Try
            '通知アイコン削除 FormClosedで
            NotifyIcon1.Dispose()

            ' Geometry, settings and old data files are handled only after InitConfig has finished
            ' and when window-size recording is turned on.
            If FormLoad_Flag = False And cls_Config.rbo_WindowSizeRecord = True Then
                Dim bnd As Rectangle = Me.Bounds
                ' A minimized window's Bounds are not its normal size, so RestoreBounds supplies
                ' the size and position to store.
                If Me.WindowState = FormWindowState.Minimized Then bnd = Me.RestoreBounds
                cls_Config.nud_WindowSizeWidth = bnd.Width
                cls_Config.nud_WindowSizeHeight = bnd.Height
                ' Only Maximized is recorded as True. For any other state, the current size and
                ' location are stored, or the restored ones when minimized.
                Select Case Me.WindowState
                    Case FormWindowState.Maximized
                        cls_Config.bln_WindowState = True 'TRUE
                    Case Else
                        cls_Config.bln_WindowState = False ' FALSE
                End Select

                cls_Config.int_WindowLocate_x = bnd.X
                cls_Config.int_WindowLocate_y = bnd.Y

                '設定保存
                '処理にＸｍｌシリアライズ・デシリアライズを採用
                Serializer = New System.Xml.Serialization.XmlSerializer(GetType(ClassConfig))
                ' FileMode.Create truncates any existing settings file, so the XML written holds
                ' only the current cls_Config.
                Using fs = New FileStream(Path_Config_Xml, FileMode.Create)
                    Serializer.Serialize(fs, cls_Config)
                End Using
                Serializer = Nothing

                '後始末
                GC.Collect()

                'データファイル過去分削除
                If (IsNumeric(cls_Config.nud_FileDelete) = True And cls_Config.nud_FileDelete > 0) Then
                    sl = New SortedList
                    ary = New ArrayList
                    strs = Directory.GetFiles(Path_Data_Epg, "*.dat")
                    baseday = Now
                    ' The base day uses the same 05:00 cutoff as the tabs, so before 05:00 files
                    ' are counted from yesterday.
                    Select Case Now.Hour
                        Case Is < 5
                            baseday = Now.Date.AddDays(-1)
                        Case Else
                            baseday = Now.Date.AddDays(0)
                    End Select
                    ary.AddRange(strs)

                    For Each str In ary
                        ' The first six characters of each .dat name give its yyMMdd day; with a
                        ' value of 3 and base day D, a file for D-3 is deleted and one for D-2 is
                        ' kept, and files for later days give a negative count and stay.
                        If (DateDiff(DateInterval.DayOfYear, Change_Date2(Mid(IO.Path.GetFileName(str), 1, 6)), baseday) >= cls_Config.nud_FileDelete) Then
                            File.Delete(str)
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            Write_Error("FormMain_FormClosed", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' 設定ファイル 存在確認
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>FormMain_Load から呼ばれます。
    ''' 設定ファイルが存在しない場合、デフォルト値を設定します。
    ''' </remarks>
    Private Function Check_Config() As Boolean
        ' Returns True only when defaults were set, either on first run or after a reset; a
        ' successful load from XML returns False.
        Dim rtn As Boolean = False
        Dim res As DialogResult
        Try
            'ファイルが無ければデフォルト値セット
            If File.Exists(Path_Config_Xml) = False Then
                cls_Config.bln_WindowState = False
                cls_Config.cbtn_Detail = "AAAAAA"
                cls_Config.cbtn_TaskTrayFontColor = "000000"
                cls_Config.cbtn_Time = "000000"
                cls_Config.cbtn_Title = "0000FF"
                cls_Config.chk_ActEpgGetRec = False
                cls_Config.chk_ChannelLabel = True
                cls_Config.chk_ChannelLabelBR = True
                cls_Config.chk_DetailBold = False
                cls_Config.chk_DetailVisible = True
                cls_Config.chk_FinishMessage = True
                cls_Config.chk_IconVisible = True
                cls_Config.chk_MouseCursor = True
                cls_Config.chk_Scroll = True
                cls_Config.chk_ScrollInertia = False
                cls_Config.chk_StartupGetEpg = False
                cls_Config.chk_StartupGetEpgOnce = False
                cls_Config.chk_StartupGetRec = False
                cls_Config.chk_TaskBar = True
                cls_Config.chk_TaskTray = True
                cls_Config.chk_TimeBold = False
                cls_Config.chk_TimeLabel = True
                cls_Config.chk_TimeVisible = True
                cls_Config.chk_TitleBold = True
                cls_Config.chk_ToolTip = True
                cls_Config.cmb_GetEpgDays = 8
                cls_Config.cmb_ProgramClick = "何もしない"
                cls_Config.cmb_ReservedClick = "何もしない"
                cls_Config.fnt_ChannelLabel = "ＭＳ ゴシック"
                cls_Config.fnt_Detail = "ＭＳ ゴシック"
                cls_Config.fnt_Time = "ＭＳ ゴシック"
                cls_Config.fnt_TimeLabel = "ＭＳ ゴシック"
                cls_Config.fnt_Title = "ＭＳ ゴシック"
                cls_Config.int_WindowLocate_x = 100
                cls_Config.int_WindowLocate_y = 100
                cls_Config.nud_AutoDataGet = 0
                cls_Config.nud_ChannelLabel = 10
                cls_Config.nud_Detail = 8
                cls_Config.nud_FileDelete = 0
                cls_Config.nud_Popup = 0
                cls_Config.nud_ReserveOpacity = 64
                cls_Config.nud_TaskTrayOpacity = 90
                cls_Config.nud_TaskTrayPopup = 10000
                cls_Config.nud_Time = 9
                cls_Config.nud_TimeLabel = 10
                cls_Config.nud_Title = 9
                cls_Config.nud_ToolTipDelTime = 5000
                cls_Config.nud_ToolTipTime = 500
                cls_Config.nud_Width1min = 2
                cls_Config.nud_WidthChannel = 110
                cls_Config.nud_WindowSizeHeight = 600
                cls_Config.nud_WindowSizeWidth = 800
                cls_Config.Plugin_ActEpg = "search_google.exe"
                cls_Config.Plugin_ActRec = ""
                cls_Config.Plugin_GetEpg = "Get_RdStyle.exe"
                cls_Config.Plugin_GetRec = ""
                cls_Config.rbo_FormStyle2007 = False
                cls_Config.rbo_FormStyleSystem = True
                cls_Config.rbo_HHMM = False
                cls_Config.rbo_MM = True
                cls_Config.rbo_TabMulti = True
                cls_Config.rbo_TabScroll = False
                cls_Config.rbo_ViewTypeColumn = True
                cls_Config.rbo_ViewTypeRow = False
                cls_Config.rbo_WindowSizeRecord = True
                cls_Config.rdo_WindowSizeFix = False
                cls_Config.txt_ReserveRunColor = "666666"
                cls_Config.txt_ScheduleGet = ""
                cls_Config.txt_TaskTrayBackColor = "DDFFFF"

                rtn = True

            Else
                Try
                    ' The file is known to exist in this branch, and deserializing replaces the
                    ' whole cls_Config object.
                    Using fs = New FileStream(Path_Config_Xml, FileMode.OpenOrCreate, FileAccess.ReadWrite)
                        Serializer = New System.Xml.Serialization.XmlSerializer(GetType(ClassConfig))
                        cls_Config = CType(Serializer.Deserialize(fs), ClassConfig)
                    End Using
                Catch ex As Exception
                    '※ここらへんで調整が必要かもしれない（データの不一致による例外発生時）
                    res = MessageBox.Show("設定データに不整合が見つかったため初期化します。" & ControlChars.CrLf & _
                                          "よろしいですか？" & ControlChars.CrLf & _
                                          "(いいえの場合はアプリを終了します)", "データエラー", _
                                          MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    ' After the file is deleted, the recursive call takes the default branch and
                    ' returns True; choosing No closes the form and leaves the return value False.
                    If res = DialogResult.Yes Then
                        File.Delete(Path_Config_Xml)
                        '削除したので生成・代入
                        If Check_Config() = True Then rtn = True
                    Else
                        Close()
                    End If
                End Try
            End If
        Catch ex As Exception
            Write_Error("Check_Config", ex.Message)
        End Try
        Return rtn
    End Function
    ''' <summary>
    ''' 検索キーワード履歴 読込
    ''' </summary>
    ''' <remarks>キーワード検索の履歴ファイルを読み込みコンボボックスに追加します。</remarks>
    Private Sub Read_KeywordHistory()
        Dim str_Line As String
        Try
            If File.Exists(Path_Keyword_History) = True Then
                ' The combo box is cleared only when the history file exists, so without a file
                ' its current items remain.
                cmb_SearchKeyWord.Items.Clear()
                Using objReader As New StreamReader(Path_Keyword_History, enc_jis)
                    str_Line = ""
                    Do While objReader.Peek() > -1
                        ' Lines are read in groups of ten, but every line ends up in the list in
                        ' file order. ReadLine returns Nothing past the end, and VB compares
                        ' Nothing as equal to "", so no empty item is added.
                        For i As Integer = 0 To 9
                            str_Line = objReader.ReadLine()
                            If str_Line <> "" Then cmb_SearchKeyWord.Items.Add(str_Line)
                        Next
                    Loop
                End Using
            End If
        Catch ex As Exception
            Write_Error("Read_KeywordHistory", ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads ary_Keyword from the favorites file, trimming each line and skipping blank lines and
    ''' duplicates; a line of only spaces passes the empty check and is stored as an empty string,
    ''' at most once.
    ''' </summary>
    Private Sub Read_KeywordFavorite()
        Dim str_Line As String
        Try
            If File.Exists(Path_Keyword_Favorite) = True Then
                ' ary_Keyword is cleared only when the file exists; otherwise its contents remain.
                ary_Keyword.Clear()
                Using objReader As New StreamReader(Path_Keyword_Favorite, enc_jis)
                    str_Line = ""
                    Do While objReader.Peek() > -1
                        '行の読込
                        str_Line = objReader.ReadLine()
                        If str_Line <> "" Then
                            If ary_Keyword.Contains(str_Line.Trim) = False Then
                                ary_Keyword.Add(str_Line.Trim)
                            End If
                        End If
                    Loop
                End Using
            End If
        Catch ex As Exception
            Write_Error("Read_KeywordFavorite", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' ジャンル コンボボックス作成
    ''' </summary>
    ''' <remarks>ハッシュテーブルの値を元に作成します。</remarks>
    Private Sub Make_Genre_ComboBox()
        Dim str_Key As String
        Try
            cmb_SearchGenre.Items.Clear()
            ' The first item is always blank, and the genre names follow in the order hash_Genre
            ' enumerates its keys, with blank keys left out.
            cmb_SearchGenre.Items.Add("")
            For Each str_Key In hash_Genre.Keys
                If str_Key.Trim <> "" Then cmb_SearchGenre.Items.Add(str_Key)
            Next
        Catch ex As Exception
            Write_Error("Make_Genre_ComboBox", ex.Message)
        End Try
    End Sub

#End Region
#Region "tab"
    ''' <summary>
    ''' Tabs 作成
    ''' </summary>
    ''' <remarks>番組欄に表示するタブを作成します。
    ''' 8日分のデータを探し、存在するデータに応じて追加します。</remarks>
    Private Sub Create_Tab()
        Dim cur As String
        Dim ary As ArrayList
        Dim ary2() As String
        Try
            tab_Main.SuspendLayout()
            cur = ""

            'タブが存在し かつ タブページ配列が初期化されている場合
            If tab_Main.TabCount > 0 Then
                ' The selected page's Name is saved before the pages are cleared, so the same day
                ' can be reselected after the rebuild.
                If tbp_TabPage IsNot Nothing Then cur = tbp_TabPage(tab_Main.SelectedIndex).Name
            End If

            tab_Main.Controls.Clear()

            If cls_Config.rbo_TabMulti = True Then tab_Main.Multiline = True Else tab_Main.Multiline = False

            '見つかったデータの数 タブの数とする
            m_TabPageCount = 0

            '実行
            For Cnt As Integer = 0 To 7
                ary = New ArrayList
                ' Cnt 0 to 7 covers eight days starting at the broadcast day; before 05:00 the
                ' range is shifted back one day, so it runs from yesterday to six days ahead.
                If Now.Hour < 5 Then TargetDay = Format(Now.Date.AddDays(Cnt - 1), "yyMMdd") Else TargetDay = Format(Now.Date.AddDays(Cnt), "yyMMdd")
                ' A day gets a tab when at least one .dat file whose name starts with its yyMMdd
                ' exists; days without files are skipped, so tab positions need not match Cnt.
                ary2 = Directory.GetFiles(Path_Data_Epg, TargetDay & "*.dat")
                ary.AddRange(ary2)

                'ファイルがない場合はタブ生成しない
                If ary.Count > 0 Then
                    ' ReDim Preserve sizes the array to exactly m_TabPageCount + 1, so after a
                    ' build that finds files, the array index matches the tab index used in the
                    ' reselect loop.
                    ReDim Preserve tbp_TabPage(m_TabPageCount)
                    tbp_TabPage(m_TabPageCount) = New TabPage
                    tab_Main.Controls.Add(Me.tbp_TabPage(m_TabPageCount))
                    tbp_TabPage(m_TabPageCount).BackColor = System.Drawing.SystemColors.Window
                    '最初のタブページのみPanelMainをセット(ボタンセット)
                    If Cnt = 0 Then tbp_TabPage(m_TabPageCount).Controls.Add(pnl_Main)
                    tbp_TabPage(m_TabPageCount).ForeColor = System.Drawing.SystemColors.ControlText
                    tbp_TabPage(m_TabPageCount).Location = New System.Drawing.Point(4, 24)
                    tbp_TabPage(m_TabPageCount).Margin = New System.Windows.Forms.Padding(1)
                    ' The yyMMdd Name is what InitConfig copies into Current_Date and what the
                    ' reselect loop compares.
                    tbp_TabPage(m_TabPageCount).Name = TargetDay
                    tbp_TabPage(m_TabPageCount).Padding = New System.Windows.Forms.Padding(1)
                    tbp_TabPage(m_TabPageCount).Size = New System.Drawing.Size(784, 471)
                    tbp_TabPage(m_TabPageCount).TabIndex = 0
                    ' For a TargetDay of YYMMDD, Mid(3,2) gives MM and Mid(5,2) gives DD, so the
                    ' label reads MM/DD(w). The weekday uses the same one-day shift before 05:00,
                    ' so it matches the file date.
                    If Now.Hour < 5 Then
                        tbp_TabPage(m_TabPageCount).Text = Mid(TargetDay, 3, 2) & _
                                                           "/" & _
                                                           Mid(TargetDay, 5, 2) & _
                                                           "(" & _
                                                           disp_Week(Now.Date.AddDays(Cnt - 1).DayOfWeek) & _
                                                           ")"
                    Else
                        tbp_TabPage(m_TabPageCount).Text = Mid(TargetDay, 3, 2) & _
                                                           "/" & _
                                                           Mid(TargetDay, 5, 2) & _
                                                           "(" & _
                                                           disp_Week(Now.Date.AddDays(Cnt).DayOfWeek) & _
                                                           ")"
                    End If
                    tbp_TabPage(m_TabPageCount).UseVisualStyleBackColor = True
                    tbp_TabPage(m_TabPageCount).BorderStyle = BorderStyle.Fixed3D
                    m_TabPageCount += 1
                Else
                    'Do Nothing
                End If
            Next

            'タブを開いたままの場合下記を有効にする
            If cur <> "" Then
                For Index As Integer = 0 To tab_Main.TabCount - 1
                    If tbp_TabPage(Index).Name = cur Then
                        tab_Main.SelectTab(Index)
                        Exit For
                    End If
                Next
            End If
            tab_Main.ResumeLayout()
        Catch ex As Exception
            Write_Error("Create_Tab", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' チャンネル タブの作成
    ''' </summary>
    ''' <remarks>番組欄表示方法をチャンネル別にした時に呼ばれます。
    ''' チャンネルデータを元にタブを生成します。</remarks>
    Private Sub Create_ChannelTab()
        Dim cur As String
        Dim IndexCounter As Integer
        Dim idx As Integer
        Try
            ' Layout is suspended on the form itself, and ResumeLayout(False) below restores it
            ' without forcing an immediate layout pass.
            SuspendLayout()
            cur = ""

            'タブが存在し かつ タブページ配列が初期化されている場合
            If tab_Main.TabCount > 0 Then
                If tbp_TabPage IsNot Nothing Then cur = tbp_TabPage(tab_Main.SelectedIndex).Name
            End If

            tab_Main.Controls.Clear()

            '見つかったデータの数 タブの数とする
            m_TabPageCount = 0

            ' With no channel rows, tab_Main is left empty and tbp_TabPage keeps its previous
            ' contents.
            If dv_UserChannel.Count = 0 Then
                ResumeLayout(False)
                Exit Sub
            End If

            ' One tab is made for every channel row in dv_UserChannel's sort order, so a repeated
            ' CHANNEL_CODE gives repeated tabs, unlike the de-duplicated ary_ChannelCode.
            For IndexCounter = 0 To dv_UserChannel.Count - 1
                ReDim Preserve tbp_TabPage(m_TabPageCount)
                tbp_TabPage(m_TabPageCount) = New TabPage
                tab_Main.Controls.Add(Me.tbp_TabPage(m_TabPageCount))
                tbp_TabPage(m_TabPageCount).BackColor = System.Drawing.SystemColors.Window
                '最初のタブページのみPanelMainをセット(ボタンセット)
                If IndexCounter = 0 Then
                    tbp_TabPage(m_TabPageCount).Controls.Add(pnl_Main)
                End If
                tbp_TabPage(m_TabPageCount).ForeColor = System.Drawing.SystemColors.ControlText
                tbp_TabPage(m_TabPageCount).Location = New System.Drawing.Point(4, 24)
                tbp_TabPage(m_TabPageCount).Margin = New System.Windows.Forms.Padding(1)
                ' Pages are named by channel code, so reselection works between channel views; a
                ' date-named tab from the day view usually finds no match, and the default
                ' selection stays.
                tbp_TabPage(m_TabPageCount).Name = CStr(dv_UserChannel(IndexCounter).Row("CHANNEL_CODE"))
                tbp_TabPage(m_TabPageCount).Padding = New System.Windows.Forms.Padding(1)
                tbp_TabPage(m_TabPageCount).Size = New System.Drawing.Size(784, 471)
                tbp_TabPage(m_TabPageCount).TabIndex = 0

                ' The tab caption is the channel name from the same row as the code.
                tbp_TabPage(m_TabPageCount).Text = CStr(dv_UserChannel(IndexCounter).Row("CHANNEL_NAME"))
                tbp_TabPage(m_TabPageCount).UseVisualStyleBackColor = True
                tbp_TabPage(m_TabPageCount).BorderStyle = BorderStyle.Fixed3D

                m_TabPageCount += 1
            Next

            'タブを開いたままの場合下記を有効にする
            If cur <> "" Then
                For idx = 0 To tab_Main.TabCount - 1
                    If tbp_TabPage(idx).Name = cur Then
                        tab_Main.SelectTab(idx)
                        Exit For
                    End If
                Next
            End If

            ResumeLayout(False)
        Catch ex As Exception
            Write_Error("Create_ChannelTab", ex.Message)
        End Try
    End Sub


#End Region
End Class
