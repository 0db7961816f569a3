' Handles the programme grid's events in the main form. Tab switches set the channel (week view)
' or the date (day view) and redraw. Timer2 moves the now-line, reloads today's programmes and
' reservations when the broadcast day turns, starts the scheduled EPG fetch, and raises reminder
' balloons and status posts for reservations about to start. A press on the grid calls
' pb_Program_Select, which maps ScrollPt to a programme, frames it on img_Program and builds
' str_ToolTip; the press, move and release handlers then drag the scroll panel and can hand the
' last step to Timer_Scroll_Tick to glide. These handlers share form fields such as ScrollPt,
' Distance_Scroll_Point and Move_Count, so pb_Program_Select must run before str_ToolTip or
' CurrentID are read.
Imports System.IO
Imports System.Text
Imports System.Net
Imports System.Threading
Imports ComponentFactory.Krypton.Toolkit

Partial Public Class FormMain
    Inherits KryptonForm

    '******************************************************************************************************************************************
    '
    '変数（パブリック）
    '

    '表示用

    '状態関連

    '検索関連

    '描画関連

    '一時保存用

    '表示調整

    'データビュー

    'よく使うパス

    '再利用ビュー

    '******************************************************************************************************************************************
    'イベント処理
    '******************************************************************************************************************************************
    'タブが変更されたときの処理
    Private Sub tab_Main_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tab_Main.SelectedIndexChanged

        Try

            ' Status text and tooltip from the previous page are cleared so they never describe
            ' the new one.
            ToolStripStatusLabel1.Text = ""
            If pb_Program IsNot Nothing Then ToolTip1.SetToolTip(pb_Program, "")

            ' Every tab switch drops the search hits and leaves search mode, so a newly shown page
            ' starts unsearched.
            ary_SearchHitID.Clear()
            Search_Mode = False
            ' Mono also selects a page as it is added, before Create_Tab names it; that page is
            ' left to the caller, which draws once the tabs are built.
            If Week_Mode = True Then
                ' The tab's Name is the key of the page: a channel code here. The SelectedIndex >=
                ' 0 test covers a control with nothing selected, and an empty Name marks a page
                ' not yet named.
                If tab_Main.SelectedIndex >= 0 AndAlso tbp_TabPage(tab_Main.SelectedIndex).Name <> "" Then
                    ' The grid is redrawn only when the key really changes, so selecting the page
                    ' already shown, as Timer2 may do, costs nothing.
                    If Current_Channel <> tbp_TabPage(tab_Main.SelectedIndex).Name Then
                        Current_Channel = tbp_TabPage(tab_Main.SelectedIndex).Name
                        ReDraw_Program()
                    End If
                End If
            Else
                ' In day view the Name holds a date; Timer2 matches it against Now formatted as
                ' yyMMdd.
                If tab_Main.SelectedIndex >= 0 AndAlso tbp_TabPage(tab_Main.SelectedIndex).Name <> "" Then
                    If Current_Date <> tbp_TabPage(tab_Main.SelectedIndex).Name Then
                        Current_Date = tbp_TabPage(tab_Main.SelectedIndex).Name
                        ReDraw_Program()
                    End If
                End If
            End If

        Catch ex As Exception

            ' Errors are logged under the handler's name and swallowed, so a UI event never throws
            ' out of the form.
            ClassMain.Write_Error("tab_Main_SelectedIndexChanged", ex.Message)

        End Try

    End Sub

    'タイマー２
    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer2.Tick

        Dim x As Integer = 0
        Dim i As Integer
        Dim All_Title As String
        Dim j As Integer
        Dim k As Integer


        Try

            ' Until the grid has been built there is no now-line to move, and nothing else in this
            ' tick runs either.
            If pb_TimeLine Is Nothing Then Exit Sub

            '時刻線
            x = ClassMain.time_cal(Now.Hour, Now.Minute, 0)
            ' time_cal turns the current hour and minute into the grid's y offset. BringToFront
            ' keeps the line above the programme boxes drawn later.
            pb_TimeLine.Top = x
            pb_TimeLine.BringToFront()

            '日付が変わったらその日の番組、録画予約リストをリロード
            If Format(Now.AddHours(-5), "yyyyMMdd") <> CurrentDay Then

                ' The day key is the date five hours back, so the broadcast day turns at 05:00,
                ' not midnight. At 03:30 on the 2nd the key is still the 1st, matching grid rows
                ' that run up to 04:59.
                CurrentDay = Format(Now.AddHours(-5), "yyyyMMdd")

                If dv_TodayProgram IsNot Nothing Then dv_TodayProgram.Dispose()
                ' The programme view is read by the calendar date of Now in yyMMdd form, the same
                ' form the day tabs use as their Name.
                dv_TodayProgram = ClassMain.Read_dv_Program(Format(Now, "yyMMdd"), Path_Data_Epg)

                ' Each view is disposed before it is replaced. Today's reservations are derived
                ' from the full reserved list, so that list is read first.
                If dv_Reserved IsNot Nothing Then dv_Reserved.Dispose()
                dv_Reserved = ClassMain.Read_dv_Reserved(Path_Data_Rec)

                If dv_TodayReserved IsNot Nothing Then dv_TodayReserved.Dispose()
                dv_TodayReserved = ClassMain.Read_dv_TodayReserved(dv_Reserved)

                ' Selecting the tab named after today raises tab_Main_SelectedIndexChanged and its
                ' redraw before Now_Focus scrolls to the current time.
                If mnu_AutoScroll.Checked = True Then
                    For i = 0 To tab_Main.TabCount - 1
                        If Format(Now, "yyMMdd") = tbp_TabPage(i).Name Then
                            tab_Main.SelectTab(i)
                            Exit For
                        End If
                    Next
                    Call Now_Focus()
                End If

            Else    '日付が変わっていない場合

                ' When the day has not turned, auto scroll simply keeps the view on the current
                ' time on each tick.
                If mnu_AutoScroll.Checked = True Then Call Now_Focus()

            End If

            'EPGの自動取得時刻になったらEPGを取得
            If cls_Config.txt_ScheduleGet.Replace(":", "") <> "" Then
                ' The setting must be numeric and within 0..2359 once its colons are removed;
                ' "04:30" gives 430. The match itself compares Now as HH:mm with the raw setting,
                ' so only a zero-padded "HH:mm" value can fire.
                If IsNumeric(cls_Config.txt_ScheduleGet.Replace(":", "")) = True Then
                    If CInt(cls_Config.txt_ScheduleGet.Replace(":", "")) >= 0 And CInt(cls_Config.txt_ScheduleGet.Replace(":", "")) <= 2359 Then

                        If Format(Now, "HH:mm") = cls_Config.txt_ScheduleGet Then GetEpg_Auto_Click()

                    End If
                End If
            End If

            'ポップアップ通知
            If cls_Config.nud_Popup > 0 Then

                '今日放送予定の録画リストが無ければ高速再表示した時用にリロード
                If dv_TodayReserved Is Nothing Then
                    If dv_Reserved IsNot Nothing Then dv_Reserved.Dispose()
                    dv_Reserved = ClassMain.Read_dv_Reserved(Path_Data_Rec)
                    If dv_TodayReserved IsNot Nothing Then dv_TodayReserved.Dispose()
                    dv_TodayReserved = ClassMain.Read_dv_TodayReserved(dv_Reserved)
                End If

                '今日放送予定の録画リストから指定分後に始まる番組を取り出す
                dv_TodayReserved.RowFilter = "START_TIME='" & Format(Now.AddMinutes(cls_Config.nud_Popup), "HH:mm") & "'"

                If dv_TodayReserved.Count > 0 Then

                    If cls_Config.nud_Popup > 0 Then

                        ' The balloon text has a lead-in line, then each matching title on its own
                        ' line, then the closing words.
                        All_Title = "あと" & cls_Config.nud_Popup.ToString() & "分で" & vbCrLf

                        For j = 0 To dv_TodayReserved.Count - 1
                            All_Title = All_Title & dv_TodayReserved(j).Row.Item("TITLE").ToString & vbCrLf
                        Next

                        NotifyIcon1.BalloonTipText = All_Title & "が始まります。"
                        NotifyIcon1.ShowBalloonTip(60000)

                    End If

                End If

                ' The filter is cleared because the same view is filtered again below and read by
                ' Post_Twitter.
                dv_TodayReserved.RowFilter = ""

            End If

            '録画予約twitter通知
            If cls_Config.chk_Twitter = True Then

                '今日放送予定の録画リストが無ければ高速再表示した時用にリロード
                If dv_TodayReserved Is Nothing Then
                    If dv_Reserved IsNot Nothing Then dv_Reserved.Dispose()
                    dv_Reserved = ClassMain.Read_dv_Reserved(Path_Data_Rec)
                    If dv_TodayReserved IsNot Nothing Then dv_TodayReserved.Dispose()
                    dv_TodayReserved = ClassMain.Read_dv_TodayReserved(dv_Reserved)
                End If

                '今日放送予定の録画リストから指定分後に始まる番組を取り出す
                dv_TodayReserved.RowFilter = "START_TIME='" & Format(Now.AddMinutes(cls_Config.nud_Twitter), "HH:mm") & "'"

                If dv_TodayReserved.Count > 0 Then

                    For k = 0 To dv_TodayReserved.Count - 1

                        Post_Twitter(k)

                    Next k

                End If

                ' The filter is cleared only after all posts are sent, leaving the view unfiltered
                ' for the next tick.
                dv_TodayReserved.RowFilter = ""

            End If

        Catch ex As Exception

            ClassMain.Write_Error("Timer2_Tick", ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Fills the post template from row i of the filtered dv_TodayReserved, then sends it as a
    ''' form-encoded POST with basic credentials. It reports success in the status bar. The caller
    ''' must keep the filter that row i refers to.
    ''' </summary>
    Public Sub Post_Twitter(ByVal i As Integer)

        Dim PostData As String
        Dim byteData As Byte()
        Dim Account As String = cls_Config.txt_TwitterID
        Dim Pass As String = cls_Config.txt_TwitterPassword
        Dim BaseUrl As String = "https://twitter.com/statuses/update.xml"
        Dim Post As String = cls_Config.txt_TwitterPost
        Dim Source As String = ""
        Dim req As HttpWebRequest

        Try

            ' Expect:100 Continue　を無効
            System.Net.ServicePointManager.Expect100Continue = False

            Post = Post.Replace("%TITLE", dv_TodayReserved(i).Row.Item("TITLE").ToString())
            Post = Post.Replace("%SUB_TITLE", dv_TodayReserved(i).Row.Item("SUB_TITLE").ToString())
            ' START_TIME and END_TIME are "HH:mm": characters 1-2 are the hour and 4-5 the
            ' minutes. For "21:05", %SH becomes 21 and %SM becomes 05.
            Post = Post.Replace("%SH", Mid(dv_TodayReserved(i).Row.Item("START_TIME").ToString(), 1, 2))
            Post = Post.Replace("%SM", Mid(dv_TodayReserved(i).Row.Item("START_TIME").ToString(), 4, 2))
            Post = Post.Replace("%EH", Mid(dv_TodayReserved(i).Row.Item("END_TIME").ToString(), 1, 2))
            Post = Post.Replace("%EM", Mid(dv_TodayReserved(i).Row.Item("END_TIME").ToString(), 4, 2))
            ' %CH is the channel name looked up by CHANNEL_CODE. A code missing from
            ' hash_ChannelName gives Nothing, which CStr turns into an empty string.
            Post = Post.Replace("%CH", CStr(hash_ChannelName.Item(dv_TodayReserved(i).Row.Item("CHANNEL_CODE").ToString())))
            Post = Post.Replace("%AFTER", cls_Config.nud_Twitter.ToString())
            ' Longer text is cut to its first 140 characters; Mid counts from 1.
            If Post.Length > 140 Then Post = Mid(Post, 1, 140)

        Catch ex As Exception

            ClassMain.Write_Error("Post_Twitter", ex.Message)

        End Try

        'POSTデータの作成
        PostData = "status=" + System.Uri.EscapeDataString(Post)
        ' The escaped text is pure ASCII, so ASCII encoding keeps every byte. ContentLength is
        ' then taken from this byte array.
        byteData = Encoding.ASCII.GetBytes(PostData)

        'Requestの発行&生成
        req = CType(HttpWebRequest.Create(BaseUrl), HttpWebRequest)
        req.Method = "POST"
        req.ContentType = "application/x-www-form-urlencoded"
        req.ContentLength = byteData.Length
        req.Credentials = New NetworkCredential(Account, Pass)

        Try
            'POSTデータの書き込み&POST送信

            Using reqStream As IO.Stream = req.GetRequestStream()
                ' The body is written before GetResponse. The response body is never read: getting
                ' a response without an exception counts as success. The jump leaves each Using
                ' block, which disposes its object.
                reqStream.Write(byteData, 0, byteData.Length)
                reqStream.Close()

                Using res As HttpWebResponse = CType(req.GetResponse(), HttpWebResponse)
                    Using stream As IO.Stream = res.GetResponseStream()
                        Using reader As New StreamReader(stream, enc_jis)
                            GoTo ErrExit
                        End Using
                    End Using
                End Using
            End Using
ErrExit:

            ' Any failure in the request skips this status message and is only logged.
            ToolStripStatusLabel1.Text = Format(Now, "yyyy/MM/dd HH:mm:ss") & "：Twitterに投稿しました。"

        Catch ex As Exception

            ClassMain.Write_Error("Post_Twitter", ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Finds the programme under ScrollPt and frames it. X picks the column: a day in week view, or
    ''' a user channel in day view. Y is matched against each programme's pixel span from time_cal.
    ''' Columns step by Channel_Width - 1 pixels, so with width 121, x = 250 gives column 2. On a
    ''' hit it sets the Current* fields, the frame, pen_BeforeSelect and str_ToolTip; with no hit
    ''' str_ToolTip stays empty.
    ''' </summary>
    Public Sub pb_Program_Select()

        Dim g As Graphics
        Dim Min_start As Integer = 0
        Dim Min_End As Integer = 0
        Dim f_Done As Boolean = False
        Dim HH_Start As Integer = 0
        Dim HH_End As Integer = 0
        Dim MM_Start As Integer = 0
        Dim MM_End As Integer = 0
        Dim str_h_Start As String = ""
        Dim str_h_End As String = ""
        Dim str_H As String = ""
        Dim i As Integer

        Dim arrHour_start(1) As Object
        Dim arrHour_end(1) As Object
        Dim DDay As DateTime

        str_ToolTip = ""

        Try

            '描画関連
            g = Graphics.FromImage(img_Program)

            '前に選択した番組を消す
            If CurrentID <> "" Then
                ' The previous frame is drawn over with pen_BeforeSelect, which holds the previous
                ' programme's genre colour, using the stored rectangle.
                g.DrawRectangle(pen_BeforeSelect, CurrentRetangle1, CurrentRetangle2, CurrentRetangle3, CurrentRetangle4)
            End If

            '選択位置の番組を取り出す
            If Week_Mode = True Then

                ' Week-view columns count days from today. Before 05:00 the broadcast day is still
                ' yesterday, so one day is taken off: at 02:00, column 0 is yesterday. File names
                ' start with that yyMMdd.
                If Now.Hour >= 0 And Now.Hour <= 4 Then
                    DDay = Now.AddDays((ScrollPt.X \ (Channel_Width - 1) - 1))
                Else
                    DDay = Now.AddDays(ScrollPt.X \ (Channel_Width - 1))
                End If

                dv_Program.RowFilter = "CHANNEL_CODE='" & Current_Channel & "' AND FILE_NAME LIKE '" & Format(DDay, "yyMMdd") & "%' "
                dv_Program.Sort = "DATA_DATE_Y,DATA_DATE_M,DATA_DATE_D,START_TIME"

            Else

                ' An x beyond the last user channel falls back to the last channel. With no user
                ' channels, Item(-1) raises, and the error is logged by the Catch.
                If dv_UserChannel.Count - 1 >= ScrollPt.X \ (Channel_Width - 1) Then
                    dv_Program.RowFilter = "CHANNEL_CODE = '" & dv_UserChannel.Item(ScrollPt.X \ (Channel_Width - 1)).Row.Item("CHANNEL_CODE") & "' "
                    dv_Program.Sort = "DATA_DATE_Y,DATA_DATE_M,DATA_DATE_D,START_TIME"
                Else
                    dv_Program.RowFilter = "CHANNEL_CODE = '" & dv_UserChannel.Item(dv_UserChannel.Count - 1).Row.Item("CHANNEL_CODE") & "' "
                    dv_Program.Sort = "DATA_DATE_Y,DATA_DATE_M,DATA_DATE_D,START_TIME"
                End If

            End If

            ' With no rows, the filter is cleared and g is disposed here, because the early exit
            ' skips the cleanup at the end.
            If dv_Program.Count = 0 Then

                dv_Program.RowFilter = ""
                str_ToolTip = ""
                g.Dispose()
                Exit Sub

            End If

            For i = 0 To dv_Program.Count - 1

                arrHour_start = Nothing
                arrHour_end = Nothing

                ' Each time is split into hour and minute strings, which become Integers on
                ' assignment.
                arrHour_start = Split(dv_Program.Item(i).Row.Item("START_TIME").ToString, ":")
                arrHour_end = Split(dv_Program.Item(i).Row.Item("END_TIME").ToString, ":")

                HH_Start = arrHour_start(0)
                MM_Start = arrHour_start(1)

                HH_End = arrHour_end(0)
                MM_End = arrHour_end(1)

                Min_start = ClassMain.time_cal(HH_Start, MM_Start, 0)
                Min_End = ClassMain.time_cal(HH_End, MM_End, 0)

                ' A span whose start is not above its end crosses the grid's edge. For the first
                ' row the span is taken from the top of the grid; for any later row it runs to
                ' time_cal(4, 59), the bottom of the grid.
                If Min_start >= Min_End Then
                    If i = 0 Then
                        Min_start = 0
                    Else
                        Min_End = ClassMain.time_cal(4, 59, 0)
                    End If
                End If

                If Min_start < Min_End Then
                    ' Both ends are inclusive, so a y on the border of two programmes picks the
                    ' earlier one, since the loop stops at the first hit.
                    If Min_start <= ScrollPt.Y And Min_End >= ScrollPt.Y Then

                        str_h_Start = ""
                        str_h_End = ""
                        str_H = ""

                        '現在の選択された放送時刻
                        CurrentID = dv_Program.Item(i).Row.Item("ID")
                        CurrentTitle = dv_Program.Item(i).Row.Item("TITLE")
                        CurrentFile = dv_Program.Item(i).Row.Item("FILE_NAME")
                        Currenthour_start = dv_Program.Item(i).Row.Item("START_TIME")

                        ' Times from 00:00 to 04:59 belong to the previous broadcast day and are
                        ' also shown in 24+ form. "01:30" becomes "25:30", because Right("0" & 25,
                        ' 2) gives "25" and Mid(..., 3, 3) gives ":30". Comparing strings works
                        ' because both sides are zero-padded HH:mm.
                        If dv_Program.Item(i).Row.Item("START_TIME") >= "00:00" And dv_Program.Item(i).Row.Item("START_TIME") <= "04:59" Then
                            str_h_Start = Microsoft.VisualBasic.Right("0" & CInt(Mid(dv_Program.Item(i).Row.Item("START_TIME"), 1, 2)) + 24, 2) & Mid(dv_Program.Item(i).Row.Item("START_TIME"), 3, 3)
                        End If
                        If dv_Program.Item(i).Row.Item("END_TIME") >= "00:00" And dv_Program.Item(i).Row.Item("END_TIME") <= "04:59" Then
                            str_h_End = Microsoft.VisualBasic.Right("0" & CInt(Mid(dv_Program.Item(i).Row.Item("END_TIME"), 1, 2)) + 24, 2) & Mid(dv_Program.Item(i).Row.Item("END_TIME"), 3, 3)
                        End If

                        ' The bracketed form appears only when one end is after midnight; the
                        ' other end is kept as is, e.g. " (23:30～25:00)".
                        If str_h_Start <> "" Or str_h_End <> "" Then
                            If str_h_Start <> "" Then
                                str_H = " (" & str_h_Start
                            Else
                                str_H = " (" & dv_Program.Item(i).Row.Item("START_TIME")
                            End If
                            If str_h_End <> "" Then
                                str_H = str_H & "～" & str_h_End & ")"
                            Else
                                str_H = str_H & "～" & dv_Program.Item(i).Row.Item("END_TIME") & ")"
                            End If
                        End If

                        '現在選択している番組表のコメント
                        str_ToolTip = dv_Program.Item(i).Row.Item("START_TIME") & "～" & _
                                        dv_Program.Item(i).Row.Item("END_TIME") & _
                                        str_H & "　[" & ClassMain.HourTime((Min_End - Min_start) \ OneMin_Height) & "]" & vbCrLf

                        str_ToolTip = str_ToolTip & ClassMain.WordRap(dv_Program.Item(i).Row.Item("TITLE"), 30) & vbCrLf

                        If dv_Program.Item(i).Row.Item("SUB_TITLE") <> "" Then
                            str_ToolTip = str_ToolTip & ClassMain.WordRap(dv_Program.Item(i).Row.Item("SUB_TITLE"), 30) & vbCrLf
                        End If

                        ' Full-width spaces are removed and a line break is put before each "["
                        ' and "▽", so each section starts a new line before the text is wrapped at
                        ' 30.
                        str_ToolTip = str_ToolTip & vbCrLf & ClassMain.WordRap(dv_Program.Item(i).Row.Item("DETAIL").Replace("　", "").Replace("[", vbCr & "[").Replace("▽", vbCr & "▽"), 30) & vbCrLf

                        arrHour_start = Split(dv_Program.Item(i).Row.Item("START_TIME"), ":")
                        arrHour_end = Split(dv_Program.Item(i).Row.Item("END_TIME"), ":")

                        ' The old pen is disposed and replaced by one in this programme's genre
                        ' colour, so the next selection repaints this frame in that colour. An
                        ' empty genre keeps the previous pen.
                        If dv_Program.Item(i).Row.Item("GENRE") <> "" Then
                            If pen_BeforeSelect IsNot Nothing Then pen_BeforeSelect.Dispose()
                            pen_BeforeSelect = New Pen(ClassMain.Get_Color(hash_Genre(dv_Program.Item(i).Row.Item("GENRE")), Color.White), 2)
                        End If

                        '選択。枠線を引く
                        CurrentChannel = ScrollPt.X \ (Channel_Width - 1)
                        ' The left edge is column * Channel_Width - column, i.e. column *
                        ' (Channel_Width - 1), plus 2. For column 2 at width 121 that is 244. The
                        ' width and height are trimmed so the frame sits inside the box.
                        CurrentRetangle1 = (ScrollPt.X \ (Channel_Width - 1)) * Channel_Width - (ScrollPt.X \ (Channel_Width - 1)) + 2
                        CurrentRetangle2 = Min_start + 2
                        CurrentRetangle3 = Channel_Width - 4
                        CurrentRetangle4 = Min_End - Min_start - 3
                        g.DrawRectangle(pen_CurrentSelect, CurrentRetangle1, CurrentRetangle2, CurrentRetangle3, CurrentRetangle4)
                        ' Assigning the image again makes the picture box show the new frame.
                        pb_Program.Image = img_Program

                        Exit For

                    End If
                End If

            Next i

            ' The filter is cleared so other readers of dv_Program see every row.
            dv_Program.RowFilter = ""
            g.Dispose()

        Catch ex As Exception

            ClassMain.Write_Error("pb_Program_Select", ex.Message)

        End Try

    End Sub

    'スクロールの慣性タイマー
    Private Sub Timer_Scroll_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer_Scroll.Tick

        Try

            ' The glide runs only while drag scrolling and inertia are both on and the drag had at
            ' least 10 moves; otherwise it stops at once.
            If cls_Config.chk_Scroll = True And cls_Config.chk_ScrollInertia = True And Move_Count >= 10 Then
                ' And binds tighter than Or, so the glide ends when both steps are zero or when
                ' the interval passes 500 ms.
                If Distance_Scroll_Point.X = 0 And Distance_Scroll_Point.Y = 0 Or Timer_Scroll.Interval > 500 Then
                    Timer_Scroll.Enabled = False
                    Move_Count = 0
                Else
                    ' AutoScrollPosition reads as negative but is set as positive. Negating the
                    ' read and subtracting the step moves the content the way it was dragged: a
                    ' read of (-300, -100) with step (10, -5) sets (290, 105). The headers then
                    ' follow the grid.
                    pnl_ProgramMain.AutoScrollPosition = New Point(0 - pnl_ProgramMain.AutoScrollPosition.X - Distance_Scroll_Point.X, 0 - pnl_ProgramMain.AutoScrollPosition.Y - Distance_Scroll_Point.Y)
                    pb_RowHeader.Top = pb_Program.Top
                    pb_ColumnHeader.Left = pb_Program.Left
                    Timer_Count = Timer_Count + 1
                    ' Each tick lengthens the interval by 5%, rounded to a whole number: 20, 21,
                    ' 22, 23 ms and so on.
                    Timer_Scroll.Interval = Timer_Scroll.Interval * 1.05
                    ' After Timer_Count2 ticks the step halves and the interval doubles.
                    ' Timer_Count2 then drops by one, so phases last 10, 9, 8 ticks. Integer
                    ' halving, e.g. 9, 4, 2, 1, 0, brings the step to zero, and the glide ends.
                    ' Toggling Enabled restarts the timer with the new interval.
                    If Timer_Count = Timer_Count2 Then
                        Distance_Scroll_Point.X = Distance_Scroll_Point.X \ 2
                        Distance_Scroll_Point.Y = Distance_Scroll_Point.Y \ 2
                        If Timer_Scroll.Interval * 2 > 0 Then Timer_Scroll.Interval = Timer_Scroll.Interval * 2
                        Timer_Scroll.Enabled = False
                        Timer_Scroll.Enabled = True
                        Timer_Count2 = Timer_Count2 - 1
                        Timer_Count = 0
                    End If
                End If
            Else
                Timer_Scroll.Enabled = False
                Move_Count = 0
            End If

        Catch ex As Exception

            ClassMain.Write_Error("Timer_Scroll_Tick", ex.Message)

        End Try

    End Sub

    Private Sub pb_Program_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)

        Try

            ' Leaving the grid ends any drag and resets the glide to its starting values, so
            ' nothing keeps scrolling after the cursor has gone.
            If pb_Program IsNot Nothing Then ToolTip1.SetToolTip(pb_Program, "")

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

            ' Clearing the hover flag lets the next hover load the custom cursor again.
            Program_MouseOver = False
            Cursor = Cursors.Default

        Catch ex As Exception

            ClassMain.Write_Error("pb_Program_MouseLeave", ex.Message)

        End Try

    End Sub

    Public Sub pb_Program_MouseHover(ByVal sender As Object, ByVal e As EventArgs)

        ' The flag makes the custom cursor load once per visit; MouseLeave resets it. The cursor
        ' is loaded only if the file exists in the icon folder.
        If Program_MouseOver = False Then

            Program_MouseOver = True

            If cls_Config.chk_MouseCursor = True Then
                If cls_Config.chk_Scroll = True Then
                    If System.IO.File.Exists(Path_Master_Icon & "MouseOver.cur") = True Then Cursor = LoadCursor(Path_Master_Icon & "MouseOver.cur")
                End If
            End If

        End If

    End Sub

    'プログラム領域自体クリックされた場合
    Private Sub pb_Program_Click(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    'プログラム領域自体ダブルクリックされた場合
    Private Sub pb_Program_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)

        ' An empty setting or the do-nothing choice does nothing. Otherwise the menu name is
        ' passed through ActEpg_MenuName to a background thread. A new thread starts only while
        ' ActEpg_Thread is Nothing, so a double click during a running action is ignored.
        If cls_Config.cmb_ProgramClick = "" Or _
            cls_Config.cmb_ProgramClick = "何もしない" Then
        Else
            If ActEpg_Thread Is Nothing Then
                ActEpg_MenuName = cls_Config.cmb_ProgramClick
                ActEpg_Thread = New Thread(AddressOf mnu_ActEpg_Auto_Thread)
                ActEpg_Thread.IsBackground = True
                ActEpg_Thread.Start()
            End If
        End If

    End Sub

    '録画予約をたたいた場合
    Private Sub pb_Reserved_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)

        Dim pb_Delete As PictureBox
        ' The clicked reservation box is stored in pb_CurrentReserved even when no action runs.
        ' The thread start follows the same rules as a programme double click.
        pb_Delete = CType(sender, PictureBox)
        pb_CurrentReserved = pb_Delete

        If cls_Config.cmb_ReservedClick = "" Or _
            cls_Config.cmb_ReservedClick = "何もしない" Then
        Else
            If ActRec_Thread Is Nothing Then
                ActRec_MenuName = cls_Config.cmb_ReservedClick
                ActRec_Thread = New Thread(AddressOf mnu_ActRec_Auto_Thread)
                ActRec_Thread.IsBackground = True
                ActRec_Thread.Start()
            End If
        End If

    End Sub

    '番組をクリックした場合（選択・ツールチップ・右クリックメニュー・ドラッグ開始）
    Private Sub pb_Program_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)

        Try

            ' A new press stops a glide that is still running.
            Timer_Scroll.Enabled = False
            Distance_Scroll_Point = New Point(0, 0)
            Move_Count = 0
            ' The grid panel takes the focus, so that N and F5 act on it.
            pnl_ProgramMain.Focus()

            ' ScrollPt is the grid-local point that pb_Program_Select reads. Selection runs first,
            ' so the menu and the tooltip refer to the programme just hit.
            ScrollPt = e.Location
            pb_Program_Select()

            If e.Button = MouseButtons.Right Then
                cms_Program.Show(pb_Program, e.Location)
            ElseIf e.Button = MouseButtons.Left Then
                ToolTip1.SetToolTip(pb_Program, "")
                ' The tooltip delays come from the settings, and its text is the one the selection
                ' just built.
                If cls_Config.chk_ToolTip = True Then
                    ToolTip1.AutomaticDelay = cls_Config.nud_ToolTipTime
                    ToolTip1.AutoPopDelay = cls_Config.nud_ToolTipDelTime
                    ToolTip1.SetToolTip(pb_Program, str_ToolTip)
                End If
                ' The grabbed point of the grid; a drag keeps it under the cursor.
                Flag_MouseDown = True
                Scroll_Point = e.Location
            End If

        Catch ex As Exception

            ClassMain.Write_Error("pb_Program_MouseDown", ex.Message)

        End Try

    End Sub

    'ドラッグで番組表をスクロール
    Private Sub pb_Program_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)

        Try

            If Flag_MouseDown = True And cls_Config.chk_Scroll = True Then
                ' e is relative to the grid, so the step is how far the cursor left the grabbed
                ' point. The same step is what Timer_Scroll_Tick glides on with.
                Distance_Scroll_Point = New Point(e.X - Scroll_Point.X, e.Y - Scroll_Point.Y)
                pnl_ProgramMain.AutoScrollPosition = New Point(0 - pnl_ProgramMain.AutoScrollPosition.X - Distance_Scroll_Point.X, 0 - pnl_ProgramMain.AutoScrollPosition.Y - Distance_Scroll_Point.Y)
                pb_RowHeader.Top = pb_Program.Top
                pb_ColumnHeader.Left = pb_Program.Left
                ' Move_Count counts the moves in this press: MouseUp treats zero as a click and 10
                ' or more as a drag that may glide.
                Move_Count += 1
            End If

        Catch ex As Exception

            ClassMain.Write_Error("pb_Program_MouseMove", ex.Message)

        End Try

    End Sub

    'ドラッグ終了（慣性スクロール開始）
    Private Sub pb_Program_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)

        Try

            Flag_MouseDown = False

            ' Mono's ToolTip hides on a press and waits for the next MouseEnter, so a click that
            ' was no drag shows the selected programme's tip here.
            If e.Button = MouseButtons.Left And Move_Count = 0 And cls_Config.chk_ToolTip = True Then
                ' The tip is placed 16 px right of and below the cursor and stays for
                ' nud_ToolTipDelTime.
                ToolTip1.Show(str_ToolTip, pb_Program, e.X + 16, e.Y + 16, cls_Config.nud_ToolTipDelTime)
            End If

            ' A drag of 10 moves or more glides on (Timer_Scroll_Tick), slowing down each tick.
            If cls_Config.chk_Scroll = True And cls_Config.chk_ScrollInertia = True And Move_Count >= 10 Then
                ' The glide starts at a 20 ms interval with a first phase of 10 ticks, using the
                ' last Distance_Scroll_Point from MouseMove.
                Timer_Count = 0
                Timer_Count2 = 10
                Timer_Scroll.Interval = 20
                Timer_Scroll.Enabled = True
            End If

        Catch ex As Exception

            ClassMain.Write_Error("pb_Program_MouseUp", ex.Message)

        End Try

    End Sub

    'タブの描画（土曜は青、日曜は赤、選択中は太字）
    Private Sub TabControl_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs)

        Dim sf As New StringFormat
        Dim brs As Brush
        Dim fnt As Font = e.Font

        Try

            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Center

            ' InStr returns a 1-based position, or 0 when the marker is absent; a tab without
            ' either marker is drawn in black.
            If InStr(tab_Main.TabPages(e.Index).Text, "(土)") > 0 Then
                brs = New SolidBrush(Color.Blue)
            ElseIf InStr(tab_Main.TabPages(e.Index).Text, "(日)") > 0 Then
                brs = New SolidBrush(Color.Red)
            Else
                brs = New SolidBrush(Color.Black)
            End If

            ' The selected tab gets the window background and a bold copy of the font; the others
            ' keep the control colour and e.Font.
            If e.Index = tab_Main.SelectedIndex Then
                e.Graphics.FillRectangle(New SolidBrush(SystemColors.Window), e.Bounds)
                fnt = New Font(e.Font, FontStyle.Bold)
            Else
                e.Graphics.FillRectangle(New SolidBrush(SystemColors.Control), e.Bounds)
            End If

            ' The StringFormat centres the text both ways within the tab's bounds.
            e.Graphics.DrawString(tab_Main.TabPages(e.Index).Text, fnt, brs, e.Bounds, sf)

        Catch ex As Exception

            ClassMain.Write_Error("TabControl_DrawItem", ex.Message)

        End Try

    End Sub

#Region " Windows フォーム デザイナで生成されたコード "
#End Region

End Class
