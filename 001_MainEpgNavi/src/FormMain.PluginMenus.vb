' Builds the main form's plugin-driven menus and handles a few form-level events, including a
' small TCP server. Date_Change lets the user pick a day in a calendar dialog and adds a tab for
' it. If week mode is on, it first switches back to the single-day program picture box. The four
' plugin loaders each read a comma-separated list of plugin file names from cls_Config and rebuild
' a menu, keeping the created items in a matching form array and wiring them to shared click
' handlers. Server resolves the configured host through Get_IPAddress, then accepts TCP clients
' forever, starting one thread per client that runs run.
Imports System.IO
Imports ComponentFactory.Krypton.Toolkit

Partial Public Class FormMain
    Inherits KryptonForm

    ''' <summary>
    ''' Scrolls the program panel so the point (x, y) lands about 100 pixels in from the panel's
    ''' top-left corner; for example x=500, y=300 asks for scroll position (400, 200). The Point
    ''' goes through an Object variable and is converted back by late binding when assigned, and any
    ''' exception is swallowed.
    ''' </summary>
    Public Shared Sub Scroll_Focus(ByVal x As Integer, ByVal y As Integer)
        Dim f_point As Object
        Dim ePos As New Point(x - 100, y - 100)
        f_point = ePos
        Try
            FormMain.pnl_ProgramMain.AutoScrollPosition = f_point
            ' Inside an auto-scrolling panel, pb_Program's Top and Left go negative as it scrolls,
            ' so copying them keeps the row header in step vertically and the column header in
            ' step horizontally.
            pb_RowHeader.Top = pb_Program.Top
            pb_ColumnHeader.Left = pb_Program.Left
        Catch ex As Exception
        End Try
    End Sub

    '日付追加処理
    Private Sub Date_Change()
        ' Adds one day tab. The steps are: pick a date, leave week mode if needed, reject dates
        ' already shown or without data, then append the tab and select it. Every failure,
        ' including a missing data directory, ends in the catch and is logged.
        Dim datFiles As String()
        Dim datList As New ArrayList
        Dim i As Integer
        Dim dtNow As Date

        Try
            ' A disposed form cannot be shown again, so a new calendar form replaces it before
            ' ShowDialog.
            If frm_Calendar.IsDisposed = True Then
                frm_Calendar = New FormCalendar
            End If
            ' Cancelling the dialog leaves tabs, mode and drawing untouched.
            If frm_Calendar.ShowDialog() <> Windows.Forms.DialogResult.OK Then Return
            ' Leaving week mode rebuilds the single-day canvas: tabs are recreated and the old
            ' picture box is replaced. The handlers are added again because the new control starts
            ' with none.
            If Week_Mode = True Then
                Week_Mode = False
                Create_Tab()
                Me.pnl_ProgramMain.Controls.Clear()
                If pb_Program IsNot Nothing Then pb_Program.Dispose()
                pb_Program = New PictureBox
                Me.pnl_ProgramMain.Controls.Add(pb_Program)
                pb_Program.Location = New Point(0, 0)
                ' Channel columns overlap by one pixel, so the width is count*Channel_Width -
                ' count + 2; for example 10 channels of width 150 give 1500 - 10 + 2 = 1492. The
                ' height covers 24 hours.
                pb_Program.Size = New Size(dv_UserChannel.Count * Channel_Width - dv_UserChannel.Count + 2, OneHour_Height * 24)
                AddHandler pb_Program.MouseDown, AddressOf pb_Program_MouseDown
                AddHandler pb_Program.MouseMove, AddressOf pb_Program_MouseMove
                AddHandler pb_Program.MouseUp, AddressOf pb_Program_MouseUp
                AddHandler pb_Program.Click, AddressOf pb_Program_Click
                AddHandler pb_Program.DoubleClick, AddressOf pb_Program_DoubleClick
                AddHandler pb_Program.MouseLeave, AddressOf pb_Program_MouseLeave
                AddHandler pb_Program.MouseHover, AddressOf pb_Program_MouseHover
                'ただ描画だけ行う
                If img_Program IsNot Nothing Then img_Program.Dispose()
                ' The off-screen bitmap is given the same size as the picture box so
                ' ReDraw_Program can draw the whole day onto it.
                img_Program = New Bitmap(dv_UserChannel.Count * Channel_Width - dv_UserChannel.Count + 2, OneHour_Height * 24)
                ReDraw_Program()
            End If
            dtNow = frm_Calendar.dtp_Calendar.SelectionRange.Start
            ' Tab Name holds the yyMMdd key, so a date already on a tab is detected by name and
            ' rejected.
            For i = 0 To m_TabPageCount - 1
                If tbp_TabPage(i).Name = Format(dtNow, "yyMMdd") Then
                    MessageBox.Show("日付が既に存在します", "日付追加エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
            Next
            ' A day counts as available only if at least one file in Path_Data_Epg starts with its
            ' yyMMdd key and ends in .dat.
            datFiles = Directory.GetFiles(Path_Data_Epg, Format(dtNow, "yyMMdd") & "*.dat")
            datList.AddRange(datFiles)
            If datList.Count = 0 Then
                MessageBox.Show("対象日付データがありませんでした", "日付追加エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            ' TargetDay is shared form state and is set before the tab is built, so the new tab
            ' and the later SelectTab use the same key.
            TargetDay = Format(dtNow, "yyMMdd")
            ' m_TabPageCount is the number of tabs, so growing the array to 0..m_TabPageCount
            ' leaves exactly one new slot at index m_TabPageCount.
            ReDim Preserve tbp_TabPage(0 To m_TabPageCount)
            tbp_TabPage(m_TabPageCount) = New TabPage
            Me.tab_Main.Controls.Add(tbp_TabPage(m_TabPageCount))
            tbp_TabPage(m_TabPageCount).BackColor = SystemColors.Window
            tbp_TabPage(m_TabPageCount).ForeColor = SystemColors.ControlText
            tbp_TabPage(m_TabPageCount).Location = New Point(4, 24)
            tbp_TabPage(m_TabPageCount).Margin = New Padding(1)
            tbp_TabPage(m_TabPageCount).Name = TargetDay
            tbp_TabPage(m_TabPageCount).Padding = New Padding(1)
            tbp_TabPage(m_TabPageCount).Size = New Size(784, 471)
            tbp_TabPage(m_TabPageCount).TabIndex = 0
            ' Mid picks characters 3-4 (month) and 5-6 (day) of the yyMMdd key, giving text of the
            ' form MM/dd followed by the weekday from disp_Week, indexed by DayOfWeek.
            If Now.Hour < 5 Then
                tbp_TabPage(m_TabPageCount).Text = Mid(TargetDay, 3, 2) & "/" & Mid(TargetDay, 5, 2) & "(" & disp_Week(dtNow.DayOfWeek) & ")"
            Else
                tbp_TabPage(m_TabPageCount).Text = Mid(TargetDay, 3, 2) & "/" & Mid(TargetDay, 5, 2) & "(" & disp_Week(dtNow.DayOfWeek) & ")"
            End If
            tbp_TabPage(m_TabPageCount).UseVisualStyleBackColor = True
            tbp_TabPage(m_TabPageCount).BorderStyle = BorderStyle.Fixed3D
            ' The count is raised only after the tab is fully set up. SelectTab then finds the tab
            ' by its Name key.
            m_TabPageCount += 1
            tab_Main.SelectTab(TargetDay)
        Catch ex As Exception
            Write_Error("Date_Change", ex.Message)
        End Try
    End Sub

    '■番組情報取得プラグインメニュー
    Private Sub Get_Epg_Plugin()
        ' Rebuilds the EPG-fetch drop-down menu. Entries are split on commas without trimming, so
        ' any spaces become part of the file path. When the config is empty, the existing menu
        ' items are left in place.
        Dim sPlugin As String = ""
        Dim sGetEpgPlugin As Array
        Dim iCnt As Integer = 0
        Dim icoICON As Icon

        Try
            If cls_Config.Plugin_GetEpg <> "" Then
                mnu_GetEpg.DropDownItems.Clear()
                sGetEpgPlugin = cls_Config.Plugin_GetEpg.Split(",")
                ' The "cruise all" item is added whenever the config lists more than one name,
                ' whether or not those files exist, and it always takes index 0 of the array.
                If sGetEpgPlugin.Length > 1 Then
                    ' ReDim Preserve from index 0 resizes the array to the items built in this
                    ' pass, so the array matches the rebuilt menu. Any longer array from an
                    ' earlier load is cut down.
                    ReDim Preserve mnu_GetEpgPlugin(0 To iCnt)
                    mnu_GetEpgPlugin(iCnt) = New ToolStripMenuItem
                    mnu_GetEpgPlugin(iCnt).Image = My.Resources.cruise.ToBitmap
                    mnu_GetEpgPlugin(iCnt).DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                    mnu_GetEpgPlugin(iCnt).Text = "全て巡回"
                    mnu_GetEpg.DropDownItems.Add(mnu_GetEpgPlugin(iCnt))
                    AddHandler mnu_GetEpgPlugin(iCnt).Click, AddressOf mnu_GetEpg_Auto_Click
                    iCnt += 1
                End If
                For Each sPlugin In sGetEpgPlugin
                    ' The plugin folder path is joined by plain concatenation, so it must already
                    ' end with a separator; names whose files are missing are skipped.
                    If File.Exists(Path_Plugin_GetEpg & sPlugin) = True Then
                        ReDim Preserve mnu_GetEpgPlugin(0 To iCnt)
                        mnu_GetEpgPlugin(iCnt) = New ToolStripMenuItem
                        mnu_GetEpgPlugin(iCnt).Text = Get_MenuName(Path_Plugin_GetEpg & sPlugin, False)
                        ' The item Name is the plugin file name without extension, which
                        ' distinguishes items that share mnu_GetEpg_Click.
                        mnu_GetEpgPlugin(iCnt).Name = Path.GetFileNameWithoutExtension(Path_Plugin_GetEpg & sPlugin)
                        icoICON = Icon.ExtractAssociatedIcon(Path_Plugin_GetEpg & sPlugin)
                        mnu_GetEpgPlugin(iCnt).Image = icoICON.ToBitmap
                        mnu_GetEpgPlugin(iCnt).DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                        mnu_GetEpg.DropDownItems.Add(mnu_GetEpgPlugin(iCnt))
                        AddHandler mnu_GetEpgPlugin(iCnt).Click, AddressOf mnu_GetEpg_Click
                        iCnt += 1
                    End If
                Next
            End If
        Catch ex As Exception
            Write_Error("Get_Epg_Plugin", ex.Message) 'ログ出力
        End Try
    End Sub

    '■録画情報取得プラグインメニュー
    Private Sub Get_Rec_Plugin()
        ' Rebuilds the recording-fetch drop-down with the same shape as Get_Epg_Plugin: an
        ' optional "cruise all" item at index 0 when several names are configured, then one item
        ' per existing plugin file.
        Dim sPlugin As String = ""
        Dim sGetRecPlugin As Array
        Dim iCnt As Integer = 0
        Dim icoICON As Icon

        Try
            If cls_Config.Plugin_GetRec <> "" Then
                mnu_GetRec.DropDownItems.Clear()
                sGetRecPlugin = cls_Config.Plugin_GetRec.Split(",")
                If sGetRecPlugin.Length > 1 Then
                    ReDim Preserve mnu_GetRecPlugin(0 To iCnt)
                    mnu_GetRecPlugin(iCnt) = New ToolStripMenuItem
                    mnu_GetRecPlugin(iCnt).Image = My.Resources.cruise.ToBitmap
                    mnu_GetRecPlugin(iCnt).DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                    mnu_GetRecPlugin(iCnt).Text = "全て巡回"
                    mnu_GetRec.DropDownItems.Add(mnu_GetRecPlugin(iCnt))
                    AddHandler mnu_GetRecPlugin(iCnt).Click, AddressOf mnu_GetRec_Auto_Click
                    iCnt += 1
                End If
                For Each sPlugin In sGetRecPlugin
                    If File.Exists(Path_Plugin_GetRec & sPlugin) = True Then
                        ReDim Preserve mnu_GetRecPlugin(0 To iCnt)
                        mnu_GetRecPlugin(iCnt) = New ToolStripMenuItem
                        mnu_GetRecPlugin(iCnt).Text = Get_MenuName(Path_Plugin_GetRec & sPlugin, False)
                        mnu_GetRecPlugin(iCnt).Name = Path.GetFileNameWithoutExtension(Path_Plugin_GetRec & sPlugin)
                        icoICON = Icon.ExtractAssociatedIcon(Path_Plugin_GetRec & sPlugin)
                        mnu_GetRecPlugin(iCnt).Image = icoICON.ToBitmap
                        mnu_GetRecPlugin(iCnt).DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                        mnu_GetRec.DropDownItems.Add(mnu_GetRecPlugin(iCnt))
                        AddHandler mnu_GetRecPlugin(iCnt).Click, AddressOf mnu_GetRec_Click
                        iCnt += 1
                    End If
                Next
            End If
        Catch ex As Exception
            Write_Error("Get_Rec_Plugin", ex.Message) 'ログ出力
        End Try
    End Sub

    '■プログラムアクションプラグインメニュー読込み
    Private Sub Act_Epg_Plugin()
        ' Rebuilds the program context menu from the configured action plugins. Unlike the fetch
        ' menus it has no "cruise all" item. Items are added to the menu before their icon is set.
        Dim sPlugin As String = ""
        Dim sActEpgPlugin As Array
        Dim iCnt As Integer = 0
        Dim icoICON As Icon

        Try
            If cls_Config.Plugin_ActEpg <> "" Then
                cms_Program.Items.Clear()
                sActEpgPlugin = cls_Config.Plugin_ActEpg.Split(",")
                For Each sPlugin In sActEpgPlugin
                    If File.Exists(Path_Plugin_ActEpg & sPlugin) = True Then
                        ReDim Preserve mnu_ActEpgPlugin(0 To iCnt)
                        mnu_ActEpgPlugin(iCnt) = New ToolStripMenuItem
                        mnu_ActEpgPlugin(iCnt).Text = Get_MenuName(Path_Plugin_ActEpg & sPlugin, False)
                        mnu_ActEpgPlugin(iCnt).Name = Path.GetFileNameWithoutExtension(Path_Plugin_ActEpg & sPlugin)
                        cms_Program.Items.Add(mnu_ActEpgPlugin(iCnt))
                        icoICON = Icon.ExtractAssociatedIcon(Path_Plugin_ActEpg & sPlugin)
                        mnu_ActEpgPlugin(iCnt).Image = icoICON.ToBitmap
                        mnu_ActEpgPlugin(iCnt).DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                        AddHandler mnu_ActEpgPlugin(iCnt).Click, AddressOf mnu_ActEpg_Click
                        iCnt += 1
                    End If
                Next

                ' The favourite-tracking item is appended after the plugins, so it is always last.
                ' It is only created when the plugin config is non-empty, because the menu is only
                ' cleared in that case.
                mnu_Favorite = New ToolStripMenuItem
                mnu_Favorite.Text = "番組追跡へ追加"
                AddHandler mnu_Favorite.Click, AddressOf mnu_Favorite_Click
                Me.cms_Program.Items.Add(mnu_Favorite)
            End If
        Catch ex As Exception
            Write_Error("Act_Epg_Plugin", ex.Message) 'ログ出力
        End Try
    End Sub

    '■録画アクションプラグインメニュー読込み
    Private Sub Act_Rec_Plugin()
        ' Rebuilds the reservation context menu from the configured recording-action plugins, one
        ' item per existing file, all routed to mnu_ActRec_Click and told apart by Name.
        Dim sPlugin As String = ""
        Dim sActRecPlugin As Array
        Dim iCnt As Integer = 0
        Dim icoICON As Icon

        Try
            If cls_Config.Plugin_ActRec <> "" Then
                cms_Reserved.Items.Clear()
                sActRecPlugin = cls_Config.Plugin_ActRec.Split(",")
                For Each sPlugin In sActRecPlugin
                    If File.Exists(Path_Plugin_ActRec & sPlugin) = True Then
                        ReDim Preserve mnu_ActRecPlugin(0 To iCnt)
                        mnu_ActRecPlugin(iCnt) = New ToolStripMenuItem
                        mnu_ActRecPlugin(iCnt).Text = Get_MenuName(Path_Plugin_ActRec & sPlugin, False)
                        mnu_ActRecPlugin(iCnt).Name = Path.GetFileNameWithoutExtension(Path_Plugin_ActRec & sPlugin)
                        cms_Reserved.Items.Add(mnu_ActRecPlugin(iCnt))
                        icoICON = Icon.ExtractAssociatedIcon(Path_Plugin_ActRec & sPlugin)
                        mnu_ActRecPlugin(iCnt).Image = icoICON.ToBitmap
                        mnu_ActRecPlugin(iCnt).DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                        AddHandler mnu_ActRecPlugin(iCnt).Click, AddressOf mnu_ActRec_Click
                        iCnt += 1
                    End If
                Next
            End If
        Catch ex As Exception
            Write_Error("Act_Rec_Plugin", ex.Message) 'ログ出力
        End Try
    End Sub

    'Iconを読み込む
    Public Sub Get_Icon()
        Dim gifList As New ArrayList
        ' GetFiles runs before the Try, so a missing icon directory throws to the caller instead
        ' of being logged here.
        Dim gifFiles As String() = Directory.GetFiles(Path_Master_Icon, "*.gif")
        Dim sTarget As String

        Try
            hash_Icon.Clear()
            gifList.AddRange(gifFiles)
            For Each sTarget In gifList
                ' Keys are file names without extension, and a name already present is skipped, so
                ' Add never meets a duplicate key.
                If hash_Icon(Path.GetFileNameWithoutExtension(sTarget)) Is Nothing Then
                    ' GDI+ opens the file itself, without Mono's "\" path mapping, so the separators
                    ' are made native.
                    hash_Icon.Add(Path.GetFileNameWithoutExtension(sTarget), sTarget.Replace("\", Path.DirectorySeparatorChar))
                End If
            Next
        Catch ex As Exception
            Write_Error("Get_Icon", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shortcuts act only while the program panel has focus: N jumps to the current time through
    ''' Now_Focus, and F5 redraws and stamps the status bar with the refresh time.
    ''' </summary>
    Private Sub FormMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If pnl_ProgramMain.Focused = True Then
                If e.KeyCode = Keys.N Then
                    Now_Focus()
                End If
                If e.KeyCode = Keys.F5 Then
                    ReDraw_Program()
                    ToolStripStatusLabel1.Text = Format(Now, "yyyy/MM/dd HH:mm:ss") & "：更新しました。"
                End If
            End If
        Catch ex As Exception
            Write_Error("FormMain_KeyDown", ex.Message) 'ログ出力
        End Try
    End Sub

    Private Sub FormMain_Resize(sender As Object, e As System.EventArgs) Handles MyBase.Resize
        ' All three picture boxes must exist before the headers are re-aligned to the program
        ' area's scrolled position.
        If pb_Program Is Nothing = False And pb_RowHeader Is Nothing = False And pb_ColumnHeader Is Nothing = False Then
            pb_RowHeader.Top = pb_Program.Top
            pb_ColumnHeader.Left = pb_Program.Left
        End If
    End Sub

    Private Sub ToolTip1_Popup(sender As Object, e As System.Windows.Forms.PopupEventArgs) Handles ToolTip1.Popup
        ' With inertial scrolling on, a tooltip popping up cancels any drag or inertia in
        ' progress. The mouse flag and timer are stopped, the interval goes back to 1000 ms, and
        ' the distance and counters are reset.
        If cls_Config.chk_Scroll = True And cls_Config.chk_ScrollInertia = True Then
            Flag_MouseDown = False
            Timer_Scroll.Enabled = False
            Timer_Scroll.Interval = 1000
            Distance_Scroll_Point.X = 0
            Distance_Scroll_Point.Y = 0
            Timer_Count = 0
            Timer_Count2 = 10
            Move_Count = 0
        End If
    End Sub

    Private Sub Server()
        Dim hostname As String = ""
        Dim point As System.Net.IPEndPoint
        Try
            ' A non-numeric port is replaced by "8080" and written back to the config before use.
            If IsNumeric(cls_Config.txt_HttpPort) = False Then
                cls_Config.txt_HttpPort = "8080"
            End If
            ' Get_IPAddress takes hostname ByRef and swaps a resolvable host name for its first
            ' address, so Parse below receives an address string.
            hostname = cls_Config.txt_HttpIP
            'IPアドレスの時の対応
            If Get_IPAddress(hostname) = False Then
                MessageBox.Show("IPアドレス(ホスト名)が不正です", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            ' The port string is converted to Integer implicitly when passed to the IPEndPoint
            ' constructor.
            point = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(hostname), cls_Config.txt_HttpPort)
            listener = New System.Net.Sockets.TcpListener(point)
            listener.Start()
            ' AcceptTcpClient blocks, so this loop holds its thread until an exception ends it,
            ' and that exception is logged.
            While (True)
                ' Each accepted connection is handed to its own thread.
                Dim client As System.Net.Sockets.TcpClient = listener.AcceptTcpClient()
                '接続されたとき(別スレッドを用意)
                Dim thread As New System.Threading.Thread(Sub() run(client))
                ' client is declared inside the loop, so each lambda captures its own connection
                ' instead of a shared variable.
                thread.Start()
            End While
        Catch ex As Exception
            Write_Error("Server", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when HostName looks like a dotted IPv4 address or resolves through DNS. When it
    ''' resolves, HostName is replaced with the first address from the lookup. Blank names, lookups
    ''' with no addresses and any exception, including a null HostName, all return False.
    ''' </summary>
    Public Shared Function Get_IPAddress(ByRef HostName As String) As Boolean

        Dim Result As Boolean = False                       '返却値

        Try

            'ホスト名がブランクの場合
            If HostName.Trim = "" Then

                Exit Try

            End If

            'IP指定チェック用の正規表現を設定
            Dim r As System.Text.RegularExpressions.Regex
            ' The second alternative is anchored and accepts four groups of one to three digits,
            ' so a plain dotted address skips the DNS lookup. Octet values are not range-checked.
            r = New System.Text.RegularExpressions.Regex("/[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}/|^[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}$")

            'IP指定かどうかをチェック(IP指定の場合、そのまま返すため、パフォーマンスを向上)
            If r.IsMatch(HostName) Then
                Result = True
                Exit Try
            End If

            ' Reached only for names that are not dotted addresses; a failed lookup throws and the
            ' catch leaves Result False.
            Dim getHostEntry As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(HostName)

            'ホスト名をDNSでチェックし、アドレスをIPアドレス型として設定
            Dim iip As System.Net.IPAddress
            ' Only the first address is used, and it may be IPv6 if the lookup lists one first.
            For Each iip In getHostEntry.AddressList

                '文字列化したIPアドレスを設定
                HostName = iip.ToString

                Result = True

                Exit For

            Next iip


        Catch ex As Exception

        End Try

        Return Result

    End Function

End Class
