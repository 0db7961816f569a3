' Handles the form's mouse, tray and menu events around the program guide. Right-clicking a
' channel header offers that channel's URL, double-clicking a header switches between the day view
' and a one-channel week view, and pressing a reserved-program box shows its details. A left press
' on the tray icon fills a notification window with the programs airing now and today's
' reservations, taken from shared DataViews whose filters are set, used and cleared inside each
' handler. Guide and recorder fetches run external plugin executables on background threads, one
' thread per kind. Each thread field also serves as a busy flag, and completion is passed back to
' the UI thread through Invoke.
Imports System.IO
Imports System.Text
Imports System.Threading
Imports ComponentFactory.Krypton.Toolkit
Partial Public Class FormMain
    Inherits KryptonForm

    ''' <summary>
    ''' The clicked column is found by integer division of the X position by Channel_Width; with a
    ''' width of 100, X = 250 gives column 2 of dv_UserChannel. The menu is offered only in day
    ''' mode, only on a right click, and only when that channel's URL is not empty.
    ''' </summary>
    Private Sub pb_ColumnHeader_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try

            If Week_Mode = False AndAlso e.Button = Windows.Forms.MouseButtons.Right AndAlso dv_UserChannel.Item(e.X \ Channel_Width).Row.Item("URL") <> "" Then
                ' The menu is rebuilt on each click, so it holds a single item whose text is the
                ' URL that mnu_ChannelURL_Click later opens.
                cms_Channel.Items.Clear()
                mnu_ChannelURL = New ToolStripMenuItem
                mnu_ChannelURL.Text = dv_UserChannel.Item(e.X \ Channel_Width).Row.Item("URL")
                AddHandler mnu_ChannelURL.Click, AddressOf mnu_ChannelURL_Click
                cms_Channel.Items.Add(mnu_ChannelURL)
                cms_Channel.Show(pb_ColumnHeader, New Point(e.X, e.Y))
            End If
        Catch ex As Exception
            Write_Error("pb_ColumnHeader_MouseDown", ex.Message)
        End Try
    End Sub

    ' Double-clicking a channel's header shows that channel's week (one column a day, one tab a
    ' channel); double-clicking again goes back to the day view.
    Private Sub pb_ColumnHeader_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ColumnCount As Integer
        Try
            If Week_Mode = True Then
                Week_Mode = False
                Create_Tab()
                ColumnCount = dv_UserChannel.Count
            Else
                ' The double-click comes with the mouse position, as MouseDown's does.
                ' It is kept until the channel tabs stand, as clearing the day tabs changes Current_Channel.
                Dim Channel As String = dv_UserChannel.Item(CType(e, MouseEventArgs).X \ Channel_Width).Row.Item("CHANNEL_CODE")
                Week_Mode = True
                Create_ChannelTab()
                Current_Channel = Channel
                tab_Main.SelectTab(Current_Channel)
                ColumnCount = cls_Config.cmb_GetEpgDays
            End If
            ' The program picture box and its bitmap are replaced rather than resized, and the
            ' mouse handlers are attached again to the new box.
            pnl_ProgramMain.Controls.Clear()
            If pb_Program IsNot Nothing Then pb_Program.Dispose()
            pb_Program = New PictureBox
            pnl_ProgramMain.Controls.Add(pb_Program)
            pb_Program.Location = New Point(0, 0)
            ' Width is the column count times Channel_Width, less one pixel per column, plus two.
            ' For example, 7 columns of 120 give 840 - 7 + 2 = 835. Height is always 24 hours of
            ' OneHour_Height.
            pb_Program.Size = New Size(ColumnCount * Channel_Width - ColumnCount + 2, OneHour_Height * 24)
            AddHandler pb_Program.MouseDown, AddressOf pb_Program_MouseDown
            AddHandler pb_Program.MouseMove, AddressOf pb_Program_MouseMove
            AddHandler pb_Program.MouseUp, AddressOf pb_Program_MouseUp
            AddHandler pb_Program.Click, AddressOf pb_Program_Click
            AddHandler pb_Program.DoubleClick, AddressOf pb_Program_DoubleClick
            AddHandler pb_Program.MouseLeave, AddressOf pb_Program_MouseLeave
            AddHandler pb_Program.MouseHover, AddressOf pb_Program_MouseHover
            ' The bitmap matches the new box's size exactly and is filled by ReDraw_Program once
            ' both are in place.
            If img_Program IsNot Nothing Then img_Program.Dispose()
            img_Program = New Bitmap(ColumnCount * Channel_Width - ColumnCount + 2, OneHour_Height * 24)
            ReDraw_Program()
        Catch ex As Exception
            Write_Error("pb_ColumnHeader_DoubleClick", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The item's text is the channel URL itself, so Process.Start hands it to the shell's default
    ''' handler. An empty text is skipped.
    ''' </summary>
    Private Sub mnu_ChannelURL_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim mnu As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            If mnu.Text <> "" Then
                System.Diagnostics.Process.Start(mnu.Text)
            End If
        Catch ex As Exception
            Write_Error("mnu_ChannelURL_Click", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the pressed box in pb_CurrentReserved, a form field, and builds the reservation's
    ''' details into the shared str_ToolTip. A right press opens cms_Reserved, and a left press
    ''' shows the details as a tooltip when that option is on.
    ''' </summary>
    Private Sub pb_Reserved_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim pb As PictureBox = CType(sender, PictureBox)
        pb_CurrentReserved = pb
        Dim tool_str_st As String = ""
        Dim tool_str_ed As String = ""
        Dim tool_str_dt As String = ""

        Dim cntr_obj As Control = pb
        Try
            ' The box's Name holds the reservation's FILE_NAME and ID separated by a colon. The
            ' filter narrows dv_Reserved to that one reservation and is reset to empty after the
            ' buttons are handled.
            dv_Reserved.RowFilter = "FILE_NAME='" & pb.Name.Split(":")(0) & "' AND ID='" & pb.Name.Split(":")(1) & "'"
            If dv_Reserved.Count > 0 Then

                str_ToolTip = "【予約情報】" & vbCrLf
                ' Times from 00:00 to 04:59 are compared as strings and rewritten in 24-plus hour
                ' form. For "01:30", CInt("01") + 24 = 25, Right("025", 2) = "25", and ":30" is
                ' appended, giving "25:30".
                If dv_Reserved.Item(0).Row.Item("START_TIME") >= "00:00" And dv_Reserved.Item(0).Row.Item("START_TIME") <= "04:59" Then
                    '24時にして表示準備
                    tool_str_st = Microsoft.VisualBasic.Right("0" & CInt(Mid(dv_Reserved.Item(0).Row.Item("START_TIME"), 1, 2)) + 24, 2) & Mid(dv_Reserved.Item(0).Row.Item("START_TIME"), 3, 3)

                End If

                If dv_Reserved.Item(0).Row.Item("END_TIME") >= "00:00" And dv_Reserved.Item(0).Row.Item("END_TIME") <= "04:59" Then
                    '24時にして表示準備
                    tool_str_ed = Microsoft.VisualBasic.Right("0" & CInt(Mid(dv_Reserved.Item(0).Row.Item("END_TIME"), 1, 2)) + 24, 2) & Mid(dv_Reserved.Item(0).Row.Item("END_TIME"), 3, 3)

                End If

                ' The bracketed range is added only when at least one end was rewritten; the other
                ' end is copied as stored. A slot from 23:30 to 01:00 reads "23:30～01:00
                ' (23:30～25:00)".
                If tool_str_st <> "" Or tool_str_ed <> "" Then
                    If tool_str_st <> "" Then
                        tool_str_dt = " (" & tool_str_st
                    Else
                        tool_str_dt = " (" & dv_Reserved.Item(0).Row.Item("START_TIME")
                    End If

                    If tool_str_ed <> "" Then
                        tool_str_dt = tool_str_dt & "～" & tool_str_ed & ")"
                    Else
                        tool_str_dt = tool_str_dt & "～" & dv_Reserved.Item(0).Row.Item("END_TIME") & ")"
                    End If
                End If
                str_ToolTip = str_ToolTip & dv_Reserved.Item(0).Row.Item("START_TIME") & "～" & dv_Reserved.Item(0).Row.Item("END_TIME") & tool_str_dt & "　" & dv_Reserved.Item(0).Row.Item("TUNER") & vbCrLf
                str_ToolTip = str_ToolTip & dv_Reserved.Item(0).Row.Item("TITLE") & vbCrLf
                If dv_Reserved.Item(0).Row.Item("SUB_TITLE") <> "" Then
                    ' The subtitle line appears only when it is non-empty. Subtitle and detail are
                    ' both passed through WordRap with a width of 30.
                    str_ToolTip = str_ToolTip & WordRap(dv_Reserved.Item(0).Row.Item("SUB_TITLE"), 30) & vbCrLf
                End If
                str_ToolTip = str_ToolTip & WordRap(dv_Reserved.Item(0).Row.Item("DETAIL"), 30) & vbCrLf

            Else
                ToolTip1.SetToolTip(cntr_obj, "")
            End If

            '表示している最中にマウス動かした場合の対応
            '本当は一回表示しているか確認してからでないと駄目だけど
            '常にカーソルに隠れるので出来る限り隠さない処理
            If e.Button = MouseButtons.Right Then
                ' The context menu opens at the press point inside the pressed box.
                cms_Reserved.Show(pb, e.Location)

            ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
                If cls_Config.chk_ToolTip = True Then
                    ' The tip is blanked before the delays are changed, then set again with the
                    ' new text. The delays come from the configured tooltip times.
                    ToolTip1.SetToolTip(cntr_obj, "")
                    ToolTip1.AutomaticDelay = cls_Config.nud_ToolTipTime
                    ToolTip1.AutoPopDelay = cls_Config.nud_ToolTipDelTime
                    ToolTip1.SetToolTip(cntr_obj, str_ToolTip)
                    ' Mono's ToolTip hides on the press itself, so the tip is shown once it is handled.
                    BeginInvoke(New MethodInvoker(Sub() ToolTip1.Show(str_ToolTip, cntr_obj, e.X + 16, e.Y + 16, cls_Config.nud_ToolTipDelTime)))
                Else
                    ToolTip1.SetToolTip(cntr_obj, "")
                End If
            End If
            dv_Reserved.RowFilter = ""
        Catch ex As Exception
            Write_Error("pb_Reserved_MouseDown", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only when the notification window is hidden and today's program view has rows. Lists,
    ''' for each user channel in SORT order, the first program whose span contains the current time,
    ''' then today's reservations.
    ''' </summary>
    Private Sub NotifyIcon_Click()

        Dim str_ToolTip As New StringBuilder
        Dim int_h1 As Integer = 0
        Dim int_h2 As Integer = 0
        Dim int_m1 As Integer = 0
        Dim int_m2 As Integer = 0
        Dim int_hour1 As Integer = 0
        Dim int_hour2 As Integer = 0
        Dim int_min1 As Integer = 0

        Dim splt1(1) As String
        Dim splt2(1) As String
        Dim cnt As Integer = 0

        Try

            ' A closed notification window is disposed, so a new one is created before its colours
            ' and opacity are applied.
            If frm_Notify.IsDisposed = True Then
                frm_Notify = New FormNotify
            End If

            frm_Notify.cls_Config = cls_Config
            frm_Notify.BackColor = Get_Color(cls_Config.txt_TaskTrayBackColor, Color.AliceBlue)
            frm_Notify.lbl_Notify.ForeColor = Get_Color(cls_Config.cbtn_TaskTrayFontColor, Color.Black)
            ' The opacity setting is a percentage; 80 becomes 0.8, and zero or a negative value
            ' gives a fully transparent window.
            If cls_Config.nud_TaskTrayOpacity > 0 Then
                frm_Notify.Opacity = cls_Config.nud_TaskTrayOpacity / 100
            Else
                frm_Notify.Opacity = 0
            End If
            If frm_Notify.Visible = False AndAlso dv_TodayProgram.Count <> 0 Then

                str_ToolTip.Append("【現在放送中】" & vbCrLf)

                dv_UserChannel.Sort = "SORT"
                For num1 As Integer = 0 To dv_UserChannel.Count - 1

                    ' The filter limits today's programs to one channel at a time. It is cleared
                    ' after the notification is shown.
                    dv_TodayProgram.RowFilter = "CHANNEL_CODE ='" & dv_UserChannel.Item(num1).Item("CHANNEL_CODE") & "'"

                    For num2 As Integer = 0 To dv_TodayProgram.Count - 1
                        splt1 = Nothing
                        splt2 = Nothing
                        splt1 = Split(dv_TodayProgram.Item(num2).Row.Item("START_TIME").ToString, ":")
                        splt2 = Split(dv_TodayProgram.Item(num2).Row.Item("END_TIME").ToString, ":")
                        int_h1 = CInt(splt1(0))
                        int_m1 = CInt(splt1(1))
                        int_h2 = CInt(splt2(0))
                        int_m2 = CInt(splt2(1))
                        ' int_hour1 holds the start's time_cal value and int_min1 the end's. A
                        ' program counts only when its start value is below its end value and the
                        ' current time falls between them, inclusive at both ends.
                        int_hour1 = CInt(time_cal(int_h1, int_m1, 0))
                        int_min1 = CInt(time_cal(int_h2, int_m2, 0))
                        If int_hour1 < int_min1 Then
                            If int_hour1 <= time_cal(Now.Hour, Now.Minute, 0) And int_min1 >= time_cal(Now.Hour, Now.Minute, 0) Then
                                ' Each channel name is converted with StrConv to wide characters,
                                ' padded with ten full-width spaces and cut to 10 characters so
                                ' the titles line up. Titles are cut to 15 characters.
                                str_ToolTip.Append(ReplaceTime(dv_TodayProgram.Item(num2).Item("START_TIME")) & "～" & ReplaceTime(dv_TodayProgram.Item(num2).Item("END_TIME")) & " " & _
                                                         Mid(StrConv(hash_ChannelName(dv_TodayProgram.Item(num2).Item("CHANNEL_CODE")), VbStrConv.Wide, 1041) & "　　　　　　　　　　", 1, 10) & " " & _
                                                         Mid(dv_TodayProgram.Item(num2).Item("TITLE"), 1, 15) & vbCrLf)
                                cnt += 1
                                ' Exit For stops at the first matching program, so each channel
                                ' adds at most one line.
                                Exit For
                            End If
                        End If
                    Next
                Next

                '本日予約読込み処理
                If dv_Reserved IsNot Nothing Then dv_Reserved.Dispose()
                ' Reservations are read again from Path_Data_Rec on every press, and the earlier
                ' views are disposed first.
                dv_Reserved = Read_dv_Reserved(Path_Data_Rec)
                If dv_TodayReserved IsNot Nothing Then dv_TodayReserved.Dispose()
                dv_TodayReserved = Read_dv_TodayReserved(dv_Reserved)

                If dv_TodayReserved IsNot Nothing Then
                    str_ToolTip.Append(vbCrLf & vbCrLf & "【本日予約】" & vbCrLf)
                    '5時前の予約を後にしてしまう
                    dv_TodayReserved.RowFilter = "START_TIME >= '05:00'"
                    dv_TodayReserved.Sort = "START_TIME"
                    For num As Integer = 0 To dv_TodayReserved.Count - 1

                        str_ToolTip.Append(ReplaceTime(dv_TodayReserved.Item(num).Item("START_TIME")) & "～" & ReplaceTime(dv_TodayReserved.Item(num).Item("END_TIME")) & " " & _
                                                  Mid(StrConv(hash_ChannelName(dv_TodayReserved.Item(num).Item("CHANNEL_CODE")), VbStrConv.Wide, 1041) & "　　　　　　　　　　", 1, 10) & " " & _
                                                         Mid(dv_TodayReserved.Item(num).Item("TITLE"), 1, 15) & vbCrLf)
                    Next
                    ' The second pass lists the before-05:00 reservations after the rest, each
                    ' pass sorted by START_TIME.
                    dv_TodayReserved.RowFilter = "START_TIME < '05:00'"
                    dv_TodayReserved.Sort = "START_TIME"
                    For num As Integer = 0 To dv_TodayReserved.Count - 1

                        str_ToolTip.Append(ReplaceTime(dv_TodayReserved.Item(num).Item("START_TIME")) & "～" & ReplaceTime(dv_TodayReserved.Item(num).Item("END_TIME")) & " " & _
                                                  Mid(StrConv(hash_ChannelName(dv_TodayReserved.Item(num).Item("CHANNEL_CODE")), VbStrConv.Wide, 1041) & "　　　　　　　　　　", 1, 10) & " " & _
                                                         Mid(dv_TodayReserved.Item(num).Item("TITLE"), 1, 15) & vbCrLf)
                    Next
                    dv_TodayReserved.RowFilter = ""
                End If

                ' The window is 16 pixels tall for each piece the text splits into at the line
                ' break. The label is that height less VK_DOWN.
                frm_Notify.Height = str_ToolTip.ToString.Split(vbCrLf).Length * 16
                frm_Notify.lbl_Notify.Height = str_ToolTip.ToString.Split(vbCrLf).Length * 16 - VK_DOWN

                '通知ウィンドウを指定秒数後に閉じるタイマを無効・有効にする
                If cls_Config.nud_TaskTrayPopup > 0 Then
                    frm_Notify.Timer1.Enabled = True
                    ' The setting is the Timer interval in milliseconds. A negative setting
                    ' matches neither branch and leaves the timer as it was.
                    frm_Notify.Timer1.Interval = cls_Config.nud_TaskTrayPopup
                    frm_Notify.Timer1.Start()
                ElseIf cls_Config.nud_TaskTrayPopup = 0 Then
                    frm_Notify.Timer1.Stop()
                    frm_Notify.Timer1.Enabled = False
                End If
                frm_Notify.lbl_Notify.Text = str_ToolTip.ToString
                frm_Notify.Show()

                dv_Program.RowFilter = ""
                dv_TodayProgram.RowFilter = ""
            End If
        Catch ex As Exception
            Write_Error("NotifyIcon_Click", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Both a double click on the tray icon and the tray menu's open item restore the main window.
    ''' </summary>
    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        TaskTray_Open()
    End Sub

    ''' <summary>
    ''' Only a left press shows the notification; exceptions from it are swallowed here.
    ''' </summary>
    Private Sub NotifyIcon1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                NotifyIcon_Click()
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub mnu_TrayOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_TrayOpen.Click
        TaskTray_Open()
    End Sub

    ''' <summary>
    ''' A minimized window returns to the state saved in CurrentWindowState rather than to Normal.
    ''' </summary>
    Private Sub TaskTray_Open()
        Try
            '再表示
            Me.Visible = True
            '最小化を解除
            If Me.WindowState = FormWindowState.Minimized Then
                Me.WindowState = CurrentWindowState
            End If

            Me.Activate()

        Catch ex As Exception

        End Try

    End Sub

    Private Sub mnu_TrayGetEpg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_TrayGetEpg.Click
        GetEpg_Auto_Click()
    End Sub

    Private Sub mnu_TrayGetRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_TrayGetRec.Click
        GetRec_Auto_Click()
    End Sub

    ''' <summary>
    ''' The version form is shown modally and disposed once it closes.
    ''' </summary>
    Private Sub mnu_TrayVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_TrayVersion.Click
        Dim frm_Version As FormVersion = New FormVersion

        Try
            If frm_Version.IsDisposed = True Then
                frm_Version = New FormVersion
            End If
            frm_Version.ShowDialog()
            frm_Version.Dispose()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub mnu_TrayClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_TrayClose.Click
        Me.Close()
    End Sub

    Private Sub mnu_AutoScroll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_AutoScroll.Click
        AutoScroll_Click()
    End Sub
    Private Sub btn_Scroll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Scroll.Click
        AutoScroll_Click()
    End Sub
    ''' <summary>
    ''' Toggles the menu item and the toolbar button together so both always show the same checked
    ''' state.
    ''' </summary>
    Private Sub AutoScroll_Click()
        If mnu_AutoScroll.Checked = True Then
            mnu_AutoScroll.Checked = False
            btn_Scroll.Checked = False
        Else
            mnu_AutoScroll.Checked = True
            btn_Scroll.Checked = True
        End If
    End Sub


    Private Sub mnu_GetEpg_Auto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GetEpg_Auto_Click()
    End Sub

    Private Sub btn_GetEpg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_GetEpg.Click
        GetEpg_Auto_Click()
    End Sub

    ''' <summary>
    ''' Down_Thread acts as the busy flag, so only one guide fetch runs at a time. It is cleared by
    ''' Down_Finish on success or by the thread's catch block on failure.
    ''' </summary>
    Public Sub GetEpg_Auto_Click()
        If Down_Thread Is Nothing Then
            Down_Thread = New Thread(AddressOf mnu_GetEpg_Auto_Thread)
            Down_Thread.IsBackground = True
            Down_Thread.Start()
        End If
    End Sub

    ''' <summary>
    ''' With no menu item selected, the thread runs the plugin executable named after each guide
    ''' drop-down item, in menu order, waiting for each to exit. Otherwise it runs only the selected
    ''' one and then clears the selection. The configured day count is passed as "DAYS=n" when it is
    ''' above zero.
    ''' </summary>
    Private Sub mnu_GetEpg_Auto_Thread()
        Dim cmd_str As String
        Try
            cmd_str = ""
            If cls_Config.cmb_GetEpgDays > 0 Then
                cmd_str = "DAYS=" & cls_Config.cmb_GetEpgDays
            End If
            If SelectedEpgMenuItem Is Nothing Then
                For Each mnu As ToolStripMenuItem In mnu_GetEpg.DropDownItems
                    If System.IO.File.Exists(Path_Plugin_GetEpg & mnu.Name & ".exe") = True Then
                        ToolStripStatusLabel1.Text = Format(Now, "yyyy/MM/dd HH:mm:ss") & "：番組表取得中です...。(" & mnu.Name & ")"
                        Dim p As System.Diagnostics.Process
                        p = System.Diagnostics.Process.Start(Path_Plugin_GetEpg & mnu.Name & ".exe", cmd_str)
                        p.WaitForExit()
                        p.Close()
                        p.Dispose()
                    End If
                Next
            Else
                If System.IO.File.Exists(Path_Plugin_GetEpg & SelectedEpgMenuItem.Name & ".exe") = True Then
                    ToolStripStatusLabel1.Text = Format(Now, "yyyy/MM/dd HH:mm:ss") & "：番組表取得中です...。(" & SelectedEpgMenuItem.Name & ")"
                    Dim p As System.Diagnostics.Process
                    p = System.Diagnostics.Process.Start(Path_Plugin_GetEpg & SelectedEpgMenuItem.Name & ".exe", cmd_str)
                    p.WaitForExit()
                    p.Close()
                    p.Dispose()
                End If
                SelectedEpgMenuItem = Nothing
            End If

            ' Invoke runs dlg_DownFinish on the form's UI thread and blocks this thread until it
            ' returns.
            Invoke(dlg_DownFinish)
        Catch ex As Exception
            Down_Thread = Nothing
            Write_Error("mnu_GetEpg_Auto_Thread", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The completion message appears only when chk_FinishMessage is False. The tabs are then
    ''' rebuilt for the current mode and the guide is redrawn before Down_Thread is cleared, which
    ''' allows the next fetch to start.
    ''' </summary>
    Public Sub Down_Finish()

        Try
            If cls_Config.chk_FinishMessage = False Then
                MessageBox.Show("取得完了しました。", "GetEpg", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
            If Week_Mode = True Then
                Create_ChannelTab()
            Else
                Create_Tab()
            End If
            ReDraw_Program()
            Down_Thread = Nothing
            ToolStripStatusLabel1.Text = Format(Now, "yyyy/MM/dd HH:mm:ss") & "：番組表取得完了しました。"
        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(SetProgressValue)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' The clicked item is recorded even when a fetch is already running. In that case no thread is
    ''' started, and the item stays selected unless the running thread clears it.
    ''' </summary>
    Private Sub mnu_GetEpg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            SelectedEpgMenuItem = CType(sender, ToolStripMenuItem)
            If Down_Thread Is Nothing Then
                Down_Thread = New Thread(AddressOf mnu_GetEpg_Auto_Thread)
                Down_Thread.IsBackground = True
                Down_Thread.Start()
            End If
        Catch ex As Exception
            Write_Error("mnu_GetEpg_Click", ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' The item's name is copied into SelectedRecMenuItemName, which is what the recorder thread
    ''' reads.
    ''' </summary>
    Private Sub mnu_GetRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SelectedRecMenuItem = CType(sender, ToolStripMenuItem)
        SelectedRecMenuItemName = SelectedRecMenuItem.Name
        GetRec_Auto_Click()
    End Sub

    Private Sub mnu_GetRec_Auto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GetRec_Auto_Click()
    End Sub

    Private Sub btn_GetRec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_GetRec.Click
        GetRec_Auto_Click()
    End Sub

    Private Sub GetRec_Auto_Click()
        Try

            ' GetRec_Thread plays the same busy-flag role for recorder fetches; the catch in the
            ' thread clears it on failure.
            If GetRec_Thread Is Nothing Then
                GetRec_Thread = New Thread(AddressOf mnu_GetRec_Auto_Thread)
                GetRec_Thread.IsBackground = True
                GetRec_Thread.Start()
            End If
        Catch ex As Exception
            Write_Error("GetRec_Auto_Click", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Runs every recorder plugin listed in the drop-down, or only the named one, one at a time.
    ''' Each is started with the argument "EpgNavi" and awaited. A selected name is cleared after
    ''' its single run.
    ''' </summary>
    Private Sub mnu_GetRec_Auto_Thread()

        Try
            If SelectedRecMenuItemName = "" Then
                For Each mnu As ToolStripMenuItem In mnu_GetRec.DropDownItems
                    If System.IO.File.Exists(Path_Plugin_GetRec & mnu.Name & ".exe") = True Then
                        ToolStripStatusLabel1.Text = Format(Now, "yyyy/MM/dd HH:mm:ss") & "：レコーダー情報取得中です...。(" & mnu.Name & ")"
                        Dim p As System.Diagnostics.Process
                        p = System.Diagnostics.Process.Start(Path_Plugin_GetRec & mnu.Name & ".exe", "EpgNavi")
                        p.WaitForExit()
                        p.Close()
                        p.Dispose()
                    End If

                Next
            Else
                If System.IO.File.Exists(Path_Plugin_GetRec & SelectedRecMenuItemName & ".exe") = True Then
                    ToolStripStatusLabel1.Text = Format(Now, "yyyy/MM/dd HH:mm:ss") & "：レコーダー情報取得中です...。(" & SelectedRecMenuItemName & ")"
                    Dim p As System.Diagnostics.Process
                    p = System.Diagnostics.Process.Start(Path_Plugin_GetRec & SelectedRecMenuItemName & ".exe", "EpgNavi")
                    p.WaitForExit()
                    p.Close()
                    p.Dispose()
                End If

                SelectedRecMenuItemName = ""
            End If

            ' Completion is handed to the UI thread through Invoke with dlg_GetRecFinish.
            Invoke(dlg_GetRecFinish)

        Catch ex As Exception
            GetRec_Thread = Nothing
            Write_Error("mnu_GetRec_Auto_Thread", ex.Message)
        End Try
    End Sub

End Class
