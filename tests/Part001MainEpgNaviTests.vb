''' <summary>001 EpgNavi: the guide window and its jobs, on data written in the program's formats.</summary>
Public Class Part001MainEpgNaviTests
    ' The broadcast day (05:00 to 04:59) the program opens on.
    Private Shared ReadOnly Day As Date = Now.AddHours(-5).Date
    ''' <summary>
    ''' Base64 bytes written by Install as the icon file for the mark 新; nothing else reads this
    ''' constant.
    ''' </summary>
    Private Const RedGif As String = "R0lGODlhAQABAIAAAP8AAAAAACH5BAAAAAAALAAAAAABAAEAAAICRAEAOw=="

    ''' <summary>
    ''' Formats the broadcast day shifted by DAYS, so every file name and date field counts days
    ''' from the same 05:00-based day; D(1,"yyMMdd") names tomorrow's guide file.
    ''' </summary>
    Private Shared Function D(days As Integer, fmt As String) As String
        Return Format(Day.AddDays(days), fmt)
    End Function

    ''' <summary>A guide line of day DAYS: ID, channel, times, title, genre, marks.</summary>
    Private Shared Function Prog(days As Integer, id As String, ch As String, st As String, en As String, title As String, genre As String, Optional marks As String = "") As String
        ' Fields in order: ID, the fixed file ch1.dat, channel, then year, month and day as three
        ' fields, start, end, title, two blanks, genre, two blanks, marks and five blanks; the
        ' marks field carries the 新 whose icon ShowGrid expects to be drawn.
        Return id & ",ch1.dat," & ch & "," & D(days, "yyyy,MM,dd") & "," & st & "," & en & "," & title & ",,," & genre & ",,," & marks & ",,,,,"
    End Function

    ''' <summary>Pixel row of a time on the grid (2 px a minute from 05:00).</summary>
    Private Shared Function Y(h As Integer, m As Integer) As Integer
        ' Hours before 05:00 belong to the previous broadcast day, so they count on as 24 to 28;
        ' Y(2,30) = ((26-5)*60+30)*2 = 2580, while Y(10,0) = 600.
        If h < 5 Then h += 24
        Return ((h - 5) * 60 + m) * 2
    End Function

    ''' <summary>A fresh install with two channels, a guide for today and tomorrow, one reservation and config.xml.</summary>
    Private Shared Function Install(ParamArray config As String()) As String
        Dim root = Harness.NewInstall()
        ' Channel index 0 becomes the first column and index 1 the second; only the first line
        ' carries a web page, which ChannelUrl opens later.
        Harness.WriteData(Path.Combine(root, "user_channel.dat"),
            "0,area1.dat,A01,ch1.dat,NHK1,011,ＮＨＫ総合,1,http://localhost/nhk",
            "1,area1.dat,A01,ch1.dat,NTV4,041,日本テレビ,4,")
        ' Today's guide: programme 1 fills the first column's morning, and 2 runs from noon past
        ' midnight to the day's end. Programme 3 spans the whole day in the second column, so any
        ' point on today's grid hits a programme.
        Harness.WriteData(Path.Combine(root, "data", "epg", D(0, "yyMMdd") & "_t.dat"),
            Prog(0, "1", "NHK1", "05:00", "12:00", "朝のドラマ", "ドラマ", "新"),
            Prog(0, "2", "NHK1", "12:00", "05:00", "午後のスポーツ", "スポーツ"),
            Prog(0, "3", "NTV4", "05:00", "04:59", "終日映画", "映画"))
        ' A second guide file, for tomorrow, gives the window its second day tab.
        Harness.WriteData(Path.Combine(root, "data", "epg", D(1, "yyMMdd") & "_t.dat"), Prog(1, "4", "NHK1", "05:00", "12:00", "明日の番組", "ドラマ"))
        ' Reservation 101 is on the second channel from 10:00 to 11:00 today. ShowGrid expects its
        ' box at X=109, Y=Y(10,0)=600, with a height of 60 minutes × 2 = 120.
        Harness.WriteData(Path.Combine(root, "data", "rec", "rec1.dat"), "101,NTV4," & D(0, "yyyy,MM,dd") & ",,,,,10:00,11:00,終日映画,,,FF8000,R1,,,True,")
        Directory.CreateDirectory(Path.Combine(root, "master", "icon"))
        File.WriteAllBytes(Path.Combine(root, "master", "icon", "新.gif"), Convert.FromBase64String(RedGif))
        ' Called with no arguments, the ParamArray is an empty array rather than Nothing, so
        ' config.xml is still written with only its root element; given fragments are joined
        ' inside it.
        If config IsNot Nothing Then File.WriteAllText(Path.Combine(root, "config.xml"), "<ClassConfig>" & String.Join("", config) & "</ClassConfig>")
        Return root
    End Function

    ''' <summary>A plug-in: a shell script that logs its name and arguments to calls.txt, then runs BODY.</summary>
    Private Shared Sub Plugin(root As String, kind As String, name As String, Optional body As String = "")
        Dim exe = Path.Combine(root, "plugin", kind, name & ".exe")
        Directory.CreateDirectory(Path.GetDirectoryName(exe))
        ' The script changes into its own folder, so ../../calls.txt resolves to the install root
        ' two levels up. Each call appends one line with the name and then its arguments, and BODY
        ' runs afterwards in that folder.
        File.WriteAllText(exe, "#!/bin/sh" & vbLf & "cd ""$(dirname ""$0"")""" & vbLf & "echo """ & name & " $*"" >> ../../calls.txt" & vbLf & body & vbLf)
        ' The written file is not executable yet, so chmod is run and awaited before the program
        ' can start the plug-in.
        Process.Start("chmod", "+x " & exe).WaitForExit()
    End Sub

    Private Shared Function Calls(root As String) As String
        Dim p = Path.Combine(root, "calls.txt")
        ' A missing log means no plug-in ran, and it comes back as an empty string so callers can
        ' compare without a file check.
        Return If(File.Exists(p), File.ReadAllText(p), "")
    End Function

    ' ---- helpers for the scripts (they run on the program's UI thread) ----

    Private Shared Function Status(f As Form) As String
        Return CType(Ui.Field(f, "ToolStripStatusLabel1"), ToolStripStatusLabel).Text
    End Function

    Private Shared Function Tabs(f As Form) As String
        Dim t = CType(Ui.Field(f, "tab_Main"), TabControl)
        ' Two day tabs with the first selected give "yyMMdd yyMMdd sel=yyMMdd"; in the week view
        ' the names are channel IDs instead.
        Return String.Join(" ", t.TabPages.Cast(Of TabPage).Select(Function(p) p.Name)) & " sel=" & t.SelectedTab.Name
    End Function

    Private Shared Function Grid(f As Form) As PictureBox
        Return CType(Ui.Field(f, "pb_Program"), PictureBox)
    End Function

    Private Shared Function Scroll(f As Form) As Drawing.Point
        ' AutoScrollPosition reads back negative once scrolled: a panel 500 px down returns Y =
        ' -500, so callers compare differences or negate it.
        Return CType(Ui.Field(f, "pnl_ProgramMain"), ScrollableControl).AutoScrollPosition
    End Function

    Private Shared Sub Press(f As Form, button As MouseButtons, x As Integer, y As Integer)
        ' A down and then an up at the same point, with no move between them, act as a click
        ' rather than a drag.
        Ui.Invoke(f, "pb_Program_MouseDown", Grid(f), New MouseEventArgs(button, 1, x, y, 0))
        Ui.Invoke(f, "pb_Program_MouseUp", Grid(f), New MouseEventArgs(button, 1, x, y, 0))
    End Sub

    ''' <summary>Runs ACTION once the script has returned.</summary>
    Private Shared Sub Later(f As Form, action As Action)
        ' BeginInvoke queues ACTION on the form's message loop, so it runs only after the current
        ' script returns, and windows it opens do not hold the script up.
        f.BeginInvoke(action)
    End Sub

    ''' <summary>Runs THEN_ once DONE holds (checked every 200 ms, 30 s at most): for jobs on threads.</summary>
    Private Shared Sub WhenDone(done As Func(Of Boolean), then_ As Action)
        ' Interval and Tick make this a Windows Forms timer, which ticks on the UI thread, so DONE
        ' and THEN_ may touch controls directly.
        Dim t As New Timer With {.Interval = 200}
        Dim n = 0
        AddHandler t.Tick, Sub()
                               n += 1
                               ' After 150 ticks, about 30 s, THEN_ runs anyway, so a job that
                               ' never finishes still ends the script and the test fails on what
                               ' was logged instead of hanging.
                               If done() OrElse n > 150 Then
                                   t.Stop()
                                   then_()
                               End If
                           End Sub
        t.Start()
    End Sub

    ' ---- first start ----

    Public Shared Sub FirstStart(f As Form)
        ' Each window that reaches the script is told apart by its type name, and each case drives
        ' one window.
        Select Case f.GetType().Name
            Case "FormStartup"
                ' EPG_START is set by the test before each run and decides whether the first-start
                ' question is declined or accepted.
                Ui.Click(f, If(Environment.GetEnvironmentVariable("EPG_START") = "cancel", "btn_Cancel", "btn_Ok"))
            Case "FormConfig"
                ' Picks the first area and the first channel row and adds that channel, which the
                ' test later finds as the only line of user_channel.dat.
                CType(Ui.Field(f, "lib_AreaMaster"), ListBox).SelectedIndex = 0
                CType(Ui.Field(f, "dgr_ChannelMaster"), DataGridView).Rows(0).Selected = True
                Ui.Click(f, "btn_ChannelAdd")
                Ui.Click(f, "btn_OK")
            Case "FormMain"
                ' The window shows while its Load still waits on the dialogs.
                WhenDone(Function() Not CBool(Ui.Field(f, "FormLoad_Flag")),
                         Sub()
                             Ui.Log("TABS " & Tabs(f))
                             f.Close()
                         End Sub)
        End Select
    End Sub

    <Fact>
    Public Sub FirstStart_AsksThenOpensSettingsThenFetchesTheGuide()
        Dim root = Harness.NewInstall()
        Plugin(root, "get_epg", "Get_RdStyle", "printf '" & Prog(0, "1", "NHK1", "05:00", "12:00", "NEWS", "") & "\r\n' > ../../data/epg/" & D(0, "yyMMdd") & "_rd.dat")
        Environment.SetEnvironmentVariable("EPG_START", "cancel")
        Dim log = Harness.Run(Path.Combine(root, "EpgNavi.exe"), "Part001MainEpgNaviTests.FirstStart")
        ' The first run is declined, so only the startup window and exit 0 are compared; error
        ' lines and any main-window line are left out.
        Assert.Equal({"FORM FormStartup: EpgNavi 初回起動", "EXIT 0"}, log.Where(Function(l) Not l.StartsWith("ERR ") AndAlso Not l.StartsWith("FORM FormMain")).ToArray())
        Assert.False(File.Exists(Path.Combine(root, "config.xml")))
        Environment.SetEnvironmentVariable("EPG_START", "ok")
        log = Harness.Run(Path.Combine(root, "EpgNavi.exe"), "Part001MainEpgNaviTests.FirstStart")
        ' When accepted, the order is main window, startup question, settings, save message and
        ' the offer to fetch. After Load ends there is one day tab, from the guide the plug-in
        ' wrote for today.
        Assert.Equal({"FORM FormMain: EpgNavi", "FORM FormStartup: EpgNavi 初回起動", "FORM FormConfig: 設定", "MSG 設定保存: 正常に保存しました。",
                      "MSG 取得確認: データが存在しませんでした。 今すぐ取得しますか？", "TABS " & D(0, "yyMMdd") & " sel=" & D(0, "yyMMdd"), "EXIT 0"}, log.Where(Function(l) Not l.StartsWith("ERR ")).ToArray())
        ' The channel added in FormConfig is stored with area_rdstyle.dat and channel_rdstyle.dat
        ' as its sources and an empty last field.
        Assert.Equal({"0,area_rdstyle.dat,13,channel_rdstyle.dat,NHK1,011,ＮＨＫ総合,1,"}, File.ReadAllLines(Path.Combine(root, "user_channel.dat"), Harness.Enc))
        Assert.Contains("<Plugin_GetEpg>Get_RdStyle.exe", File.ReadAllText(Path.Combine(root, "config.xml")))
        ' A font that isn't installed is kept, not swapped for the first family (a symbol font here).
        Assert.Contains("<fnt_Time>ＭＳ ゴシック</fnt_Time>", File.ReadAllText(Path.Combine(root, "config.xml")))
        ' The fetch passes DAYS=8 to the plug-in, as its script logged.
        Assert.StartsWith("Get_RdStyle DAYS=8" & vbLf, Calls(root))
        ' The first start also writes default genre and header files; only one line or key of each
        ' is checked.
        Assert.StartsWith("ニュース・報道,DDEEFF" & vbLf, File.ReadAllText(Path.Combine(root, "master", "genre", "genre_main.dat"), Harness.Enc))
        Assert.Contains("fontcolor05=", File.ReadAllText(Path.Combine(root, "master", "header", "header_time.dat"), Harness.Enc))
    End Sub

    ' ---- the guide ----

    Public Shared Sub ShowGrid(f As Form)
        Dim img = CType(Ui.Field(f, "img_Program"), Drawing.Bitmap)
        ' (100, 600) lies in programme 1, in the first column at 10:00, so the test expects the
        ' fill of genre ドラマ there, FFFFDDEE.
        Dim c = img.GetPixel(100, Y(10, 0))
        ' (24, 9) is near the top left of programme 1, where the test expects the icon of its 新
        ' mark.
        Dim mark = img.GetPixel(24, 9)
        Dim tl = CType(Ui.Field(f, "pb_TimeLine"), PictureBox)
        Ui.Log("TABS " & Tabs(f) & " " & String.Join(" ", CType(Ui.Field(f, "tab_Main"), TabControl).TabPages.Cast(Of TabPage).Select(Function(p) p.Text)))
        ' LINE is True when the time line sits within 2 px of the current time's row, and 2 px is
        ' one minute on this grid.
        Ui.Log("GENRE " & Hex(c.ToArgb()) & " MARK " & Hex(mark.ToArgb()) & " LINE " & (Math.Abs(tl.Top - Y(Now.Hour, Now.Minute)) <= 2))
        For Each box As Control In Grid(f).Controls
            ' Only named child controls are listed: the reservation boxes, named by file and ID.
            If box.Name <> "" Then Ui.Log("BOX " & box.Name & " " & box.Bounds.ToString())
        Next
        f.Close()
    End Sub

    <Fact>
    Public Sub Grid_DayTabsGenreColoursMarksTimeLineAndReservations()
        Dim root = Install()
        Dim log = Harness.Run(Path.Combine(root, "EpgNavi.exe"), "Part001MainEpgNaviTests.ShowGrid")
        Dim wd = "日月火水木金土"
        ' Day tabs are named yyMMdd and captioned MM/dd plus the weekday. wd starts with Sunday
        ' because DayOfWeek numbers Sunday 0.
        Assert.Contains("TABS " & D(0, "yyMMdd") & " " & D(1, "yyMMdd") & " sel=" & D(0, "yyMMdd") & " " & D(0, "MM/dd") & "(" & wd(Day.DayOfWeek) & ") " &
                        D(1, "MM/dd") & "(" & wd(Day.AddDays(1).DayOfWeek) & ")", log)
        Assert.Contains("GENRE FFFFDDEE MARK FFFF0000 LINE True", log)
        ' The second column starts at x = 109, and 10:00 to 11:00 maps to Y 600 with height 120.
        Assert.Contains("BOX rec1.dat:101 {X=109,Y=600,Width=109,Height=120}", log)
        ' The absent ErrorLog.txt shows that drawing the guide logged no error.
        Assert.False(File.Exists(Path.Combine(root, "ErrorLog.txt")))
    End Sub

    Public Shared Sub SelectProgramme(f As Form)
        ' x 50 is in the first column, and Y(6,0) = 120 falls in programme 1, 05:00 to 12:00.
        Press(f, MouseButtons.Left, 50, Y(6, 0))
        Dim img = CType(Ui.Field(f, "img_Program"), Drawing.Bitmap)
        ' CurrentID holds the selected programme. The pixel at x 2, row Y(8,0) = 360, lies on its
        ' left edge, where the test expects the selection frame.
        Ui.Log("ID " & CStr(Ui.Field(f, "CurrentID")) & " FRAME " & Hex(img.GetPixel(2, Y(8, 0)).ToArgb()))
        Ui.Log("TIP " & CStr(Ui.Field(f, "str_ToolTip")))
        ' x 160 is in the second column at 13:00, Y(13,0) = 960, inside the all-day programme 3,
        ' so a right press selects it and opens the menu.
        Press(f, MouseButtons.Right, 160, Y(13, 0))
        Dim menu = CType(Ui.Field(f, "cms_Program"), ContextMenuStrip)
        Ui.Log("ID " & CStr(Ui.Field(f, "CurrentID")) & " MENU " & menu.Visible & " " & String.Join("|", menu.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text)))
        menu.Close()
        f.Close()
    End Sub

    <Fact>
    Public Sub Select_FramesTheProgrammeWithItsTipAndMenu()
        Dim root = Install("<Plugin_ActEpg>search_google.exe</Plugin_ActEpg>")
        Dim log = Harness.Run(Path.Combine(root, "EpgNavi.exe"), "Part001MainEpgNaviTests.SelectProgramme")
        Assert.Contains("ID 1 FRAME FFFF0000", log)
        ' 05:00 to 12:00 is 420 minutes, shown as 7時間0分 before the title.
        Assert.Contains(log, Function(l) l.StartsWith("TIP 05:00～12:00　[7時間0分] 朝のドラマ "))
        ' The menu lists the act_epg plug-in set in config.xml without its .exe, then the entry
        ' that adds to the chase list.
        Assert.Contains("ID 3 MENU True search_google|番組追跡へ追加", log)
    End Sub

    Public Shared Sub Drag(f As Form)
        CType(Ui.Field(f, "pnl_ProgramMain"), ScrollableControl).AutoScrollPosition = New Drawing.Point(0, 500)
        Dim before = Scroll(f)
        ' The press is at y 1000 and twelve moves are reported at y 990. The test expects the view
        ' to move 120 px further down in all, DRAG -120.
        Ui.Invoke(f, "pb_Program_MouseDown", Grid(f), New MouseEventArgs(MouseButtons.Left, 1, 50, 1000, 0))
        For i = 1 To 12
            Ui.Invoke(f, "pb_Program_MouseMove", Grid(f), New MouseEventArgs(MouseButtons.Left, 0, 50, 990, 0))
        Next
        Dim dragged = Scroll(f)
        Ui.Invoke(f, "pb_Program_MouseUp", Grid(f), New MouseEventArgs(MouseButtons.Left, 1, 50, 990, 0))
        ' With inertia on, Timer_Scroll keeps scrolling after release; once it stops, GLIDE is
        ' True if the view went on past where the drag left it.
        WhenDone(Function() Not CType(Ui.Field(f, "Timer_Scroll"), Timer).Enabled,
                 Sub()
                     Ui.Log("DRAG " & (dragged.Y - before.Y) & " GLIDE " & (Scroll(f).Y < dragged.Y))
                     f.Close()
                 End Sub)
    End Sub

    <Fact>
    Public Sub Drag_ScrollsWithTheMouseThenGlides()
        ' The fragment turns on chk_ScrollInertia, the setting whose glide Drag waits for.
        Dim root = Install("<chk_ScrollInertia>true</chk_ScrollInertia>")
        Assert.Contains("DRAG -120 GLIDE True", Harness.Run(Path.Combine(root, "EpgNavi.exe"), "Part001MainEpgNaviTests.Drag"))
    End Sub

    Public Shared Sub RefreshAndNow(f As Form)
        Dim pnl = CType(Ui.Field(f, "pnl_ProgramMain"), ScrollableControl)
        ' The program runs from the install root, so data/rec under its base directory is the
        ' folder Install wrote to.
        Dim rec = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "rec", "rec2.dat")
        Dim boxes = Function() String.Join(" ", Grid(f).Controls.Cast(Of Control).Where(Function(c) c.Name <> "").Select(Function(c) c.Name))
        For Each how In {"mnu_Reload", "btn_Reload", "F5"}
            ' Each round swaps the reservations without telling the program: rec2.dat appears and
            ' rec1.dat goes, so only a reread of the folder shows box rec2.dat:201 alone.
            Harness.WriteData(rec, "201,NHK1," & D(0, "yyyy,MM,dd") & ",,,,,08:00,09:00,朝のドラマ,,,FF8000,R1,,,True,")
            ' File.Delete does nothing when the file is already gone, so the later rounds need no
            ' check.
            File.Delete(rec.Replace("rec2", "rec1"))
            If how = "F5" Then
                Press(f, MouseButtons.Left, 10, 10)
                Ui.Invoke(f, "FormMain_KeyDown", f, New KeyEventArgs(Keys.F5))
            Else
                Ui.Click(f, how)
            End If
            ' The status is kept from its 20th character on, the part the test compares with
            ' ：更新しました。.
            Ui.Log(how & " " & boxes() & " " & Status(f).Substring(19))
            File.Delete(rec)
        Next
        For Each how In {"mnu_Now", "btn_MoveNow", "N"}
            ' Each round starts from the top, so a correct position cannot be left over from the
            ' round before.
            pnl.AutoScrollPosition = New Drawing.Point(0, 0)
            If how = "N" Then Ui.Invoke(f, "FormMain_KeyDown", f, New KeyEventArgs(Keys.N)) Else Ui.Click(f, how)
            ' Going to now puts the current time 100 px below the top, capped at the furthest
            ' scroll; at 10:00, Y = 600, so the view scrolls to 500 if the grid is tall enough.
            Ui.Log(how & " " & (-Scroll(f).Y = Math.Min(Math.Abs(Y(Now.Hour, Now.Minute) - 100), Grid(f).Height - pnl.ClientSize.Height)))
        Next
        f.Close()
    End Sub

    <Fact>
    Public Sub Refresh_AndGoToNow_FromMenuButtonAndKeys()
        Dim root = Install()
        Dim log = Harness.Run(Path.Combine(root, "EpgNavi.exe"), "Part001MainEpgNaviTests.RefreshAndNow")
        For Each how In {"mnu_Reload", "btn_Reload", "F5"}
            Assert.Contains(how & " rec2.dat:201 ：更新しました。", log)
        Next
        Assert.Contains("mnu_Now True", log)
        Assert.Contains("btn_MoveNow True", log)
        Assert.Contains("N True", log)
    End Sub

    ' ---- Timer2, auto-scroll and the tray ----

    Public Shared Sub MinuteWork(f As Form)
        Dim cfg As Object = Ui.Field(f, "cls_Config")
        Dim tl = CType(Ui.Field(f, "pb_TimeLine"), PictureBox)
        Dim start = Environment.GetEnvironmentVariable("EPG_REC")
        ' The test expects this one click to leave mnu_AutoScroll checked.
        Ui.Invoke(f, "btn_Scroll_Click", Nothing, EventArgs.Empty)
        ' The scroll, the time line and CurrentDay are moved off their right values, so one Timer2
        ' tick has to put back all three.
        CType(Ui.Field(f, "pnl_ProgramMain"), ScrollableControl).AutoScrollPosition = New Drawing.Point(0, 0)
        tl.Top = 0
        f.GetType().GetField("CurrentDay", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, "20000101")
        ' Setting the scheduled fetch time to the current minute makes the fetch fall due on this
        ' tick.
        cfg.txt_ScheduleGet = Format(Now, "HH:mm")
        ' nud_Popup becomes the minutes from now to the reservation start, wrapped into 0 to 1439.
        ' At 14:00 with a 14:30 start, (30 + 1440) Mod 1440 = 30, so the warning falls due now.
        cfg.nud_Popup = CInt((CDate(start) - CDate(Format(Now, "HH:mm"))).TotalMinutes + 1440) Mod 1440
        Ui.Invoke(f, "Timer2_Tick", Nothing, EventArgs.Empty)
        Ui.Log("AUTO " & CType(Ui.Field(f, "mnu_AutoScroll"), ToolStripMenuItem).Checked & " " & (Scroll(f).Y <> 0) & " LINE " & (tl.Top = Y(Now.Hour, Now.Minute)) &
               " DAY " & (CStr(Ui.Field(f, "CurrentDay")) = Format(Now.AddHours(-5), "yyyyMMdd")))
        Ui.Log("BALLOON " & CType(Ui.Field(f, "NotifyIcon1"), NotifyIcon).BalloonTipText)
        ' The scheduled fetch runs as a job on a thread, so the window stays open until its
        ' completion reaches the status bar.
        WhenDone(Function() Status(f).Contains("番組表取得完了"), Sub() f.Close())
    End Sub

    <Fact>
    Public Sub Timer2_MovesTheLineFollowsNowReloadsOnANewDayFetchesOnScheduleAndWarnsOfAReservation()
        Dim root = Install()
        ' The reservation starts 30 minutes from now, the lead time MinuteWork turns into
        ' nud_Popup.
        Dim start = Format(Now.AddMinutes(30), "HH:mm")
        ' Its date is the broadcast day of its start, so a start after midnight would belong to
        ' the day before.
        Harness.WriteData(Path.Combine(root, "data", "rec", "rec1.dat"), "101,NTV4," & Format(Now.AddMinutes(30).AddHours(-5).Date, "yyyy,MM,dd") & ",,,,," & start & ",23:59,予約番組,,,FF8000,R1,,,True,")
        ' Around 05:00 the day the program counts from and the calendar day differ; this case is not that one.
        If Now.Hour < 5 OrElse Now.AddMinutes(30).Hour < 5 Then Return
        Plugin(root, "get_epg", "Get_RdStyle")
        Environment.SetEnvironmentVariable("EPG_REC", start)
        Dim log = Harness.Run(Path.Combine(root, "EpgNavi.exe"), "Part001MainEpgNaviTests.MinuteWork")
        Assert.Contains("AUTO True True LINE True DAY True", log)
        Assert.Contains(log, Function(l) l.StartsWith("BALLOON あと") AndAlso l.EndsWith("分で 予約番組 が始まります。"))
        ' A single line shows the scheduled fetch ran exactly once, with DAYS=8.
        Assert.Equal("Get_RdStyle DAYS=8" & vbLf, Calls(root))
    End Sub

    Public Shared Sub Tray(f As Form)
        Select Case f.GetType().Name
            Case "FormMain"
                Ui.Log("ICON " & CType(Ui.Field(f, "NotifyIcon1"), NotifyIcon).Visible)
                ' A click on the tray icon opens FormNotify, which reaches this script as its own
                ' case.
                Ui.Invoke(f, "NotifyIcon_Click")
            Case "FormNotify"
                Ui.Log("NOTIFY " & CType(Ui.Field(f, "lbl_Notify"), Label).Text)
                f.Close()
                Dim main = Application.OpenForms("FormMain")
                main.WindowState = FormWindowState.Minimized
                ' From minimized, the tray's open entry must leave the window visible and Normal.
                Ui.Click(main, "mnu_TrayOpen")
                Ui.Log("OPEN " & main.Visible & " " & main.WindowState.ToString())
                ' Queued, so the version window opened from the tray menu is handled by the
                ' FormVersion case after this script returns; mnu_TrayClose then ends the program
                ' with exit 0.
                Later(main, Sub()
                                Ui.Click(main, "mnu_TrayVersion")
                                Ui.Click(main, "mnu_TrayClose")
                            End Sub)
            Case "FormVersion"
                Ui.Log("VERSION " & CType(Ui.Field(f, "lbl_Version"), Label).Text)
                f.Close()
        End Select
    End Sub

    <Fact>
    Public Sub Tray_IconPopUpAndMenu()
        Dim root = Install()
        ' One programme spanning the whole day means something is on air whatever the time of the
        ' run.
        Harness.WriteData(Path.Combine(root, "data", "epg", D(0, "yyMMdd") & "_t.dat"), Prog(0, "1", "NHK1", "05:00", "04:59", "一日中", "ドラマ"))
        ' The reservation starts at the current minute today, so the pop-up lists it under today's
        ' reservations.
        Harness.WriteData(Path.Combine(root, "data", "rec", "rec1.dat"), "101,NHK1," & Format(Now, "yyyy,MM,dd") & ",,,,," & Format(Now, "HH:mm") & ",23:59,今日の予約,,,FF8000,R1,,,True,")
        Dim log = Harness.Run(Path.Combine(root, "EpgNavi.exe"), "Part001MainEpgNaviTests.Tray")
        Assert.Contains("ICON True", log)
        ' The all-day programme ends at 28:59, with hours past midnight counted on from 24.
        Assert.Contains(log, Function(l) l.StartsWith("NOTIFY 【現在放送中】 05:00～28:59 ＮＨＫ総合　　　　　 一日中") AndAlso l.Contains("【本日予約】 ") AndAlso l.Contains("～23:59 ＮＨＫ総合　　　　　 今日の予約"))
        Assert.Contains("OPEN True Normal", log)
        Assert.Contains("VERSION ver.1.0.0 (0)", log)
        Assert.Contains("EXIT 0", log)
    End Sub

    ' ---- other days and views ----

    Public Shared Sub PastDay(f As Form)
        Select Case f.GetType().Name
            Case "FormMain"
                ' Queued, so the calendar dialog opens after this script returns and the
                ' FormCalendar case can answer it.
                Later(f, Sub()
                             Ui.Click(f, "btn_Calendar")
                             Ui.Log("TABS " & Tabs(f))
                             f.Close()
                         End Sub)
            Case "FormCalendar"
                ' Ten days before the broadcast day, which only the _old.dat file written by the
                ' test covers.
                CType(Ui.Field(f, "dtp_Calendar"), MonthCalendar).SetDate(Day.AddDays(-10))
                Ui.Click(f, "btn_Ok")
        End Select
    End Sub

    <Fact>
    Public Sub Calendar_OpensAPastDayInANewTab()
        Dim root = Install()
        Harness.WriteData(Path.Combine(root, "data", "epg", D(-10, "yyMMdd") & "_old.dat"), Prog(-10, "9", "NHK1", "05:00", "12:00", "過去の番組", "ドラマ"))
        Dim log = Harness.Run(Path.Combine(root, "EpgNavi.exe"), "Part001MainEpgNaviTests.PastDay")
        ' The past day gets a tab after the two current ones and becomes the selected tab.
        Assert.Contains("TABS " & D(0, "yyMMdd") & " " & D(1, "yyMMdd") & " " & D(-10, "yyMMdd") & " sel=" & D(-10, "yyMMdd"), log)
    End Sub

    Public Shared Sub Week(f As Form)
        ' A double-click on the column header switches views, and x picks the column under the
        ' pointer.
        Dim header = Function(x As Integer) Ui.Invoke(f, "pb_ColumnHeader_DoubleClick", Nothing, New MouseEventArgs(MouseButtons.Left, 2, x, 10, 0))
        ' From the second day tab, as from the first.
        CType(Ui.Field(f, "tab_Main"), TabControl).SelectedIndex = 1
        ' x 120 falls in the second column, so the week view opens for the second channel.
        header(120)
        ' Each box is listed with its column, Left \ 109; Left 218 gives column 2.
        Dim boxes = Grid(f).Controls.Cast(Of Control).Where(Function(c) c.Name <> "").OrderBy(Function(c) c.Left).Select(Function(c) c.Name & "@" & c.Left \ 109)
        Ui.Log("WEEK " & Tabs(f) & " " & Grid(f).Width & " " & String.Join(" ", boxes))
        ' A second double-click on the header, at x 10, brings back the day tabs.
        header(10)
        Ui.Log("DAYS " & Tabs(f) & " " & Grid(f).Width)
        f.Close()
    End Sub

    <Fact>
    Public Sub WeekView_OpensOnTheChannelsHeaderAndBack()
        Dim root = Install()
        ' An every-day reservation without a date, 月 through 日, which the test expects once in
        ' each of the week view's eight columns.
        Harness.WriteData(Path.Combine(root, "data", "rec", "rec1.dat"), "101,NTV4,,,,,,,月火水木金土日,10:00,11:00,毎日,,,FF8000,R1,,,True,")
        Dim log = Harness.Run(Path.Combine(root, "EpgNavi.exe"), "Part001MainEpgNaviTests.Week")
        Assert.Contains("WEEK NHK1 NTV4 sel=NTV4 874 " & String.Join(" ", Enumerable.Range(0, 8).Select(Function(i) "rec1.dat:101@" & i)), log)
        ' Back in the day view, the first day tab is selected again, although the week view was
        ' opened from the second.
        Assert.Contains("DAYS " & D(0, "yyMMdd") & " " & D(1, "yyMMdd") & " sel=" & D(0, "yyMMdd") & " 220", log)
    End Sub

    ' ---- plug-ins ----

    Public Shared Sub Fetch(f As Form)
        Dim epg = CType(Ui.Field(f, "mnu_GetEpg"), ToolStripMenuItem)
        ' The menu lists an entry for all plug-ins first, then one per configured plug-in; item 0
        ' runs GetA and GetB in turn.
        Ui.Log("EPG " & String.Join("|", epg.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text)))
        epg.DropDownItems(0).PerformClick()
        WhenDone(Function() Status(f).Contains("番組表取得完了"),
                 Sub()
                     Ui.Log("TABS " & Tabs(f))
                     ' The reservation fetch starts only once the guide fetch has finished, so the
                     ' two jobs never overlap in this script.
                     CType(Ui.Field(f, "mnu_GetRec"), ToolStripMenuItem).DropDownItems(0).PerformClick()
                     WhenDone(Function() Status(f).Contains("レコーダー情報取得完了"),
                              Sub()
                                  ' Names are sorted, so the result does not depend on the order
                                  ' in which boxes were added.
                                  Ui.Log("BOXES " & String.Join(" ", Grid(f).Controls.Cast(Of Control).Where(Function(c) c.Name <> "").Select(Function(c) c.Name).OrderBy(Function(n) n)))
                                  f.Close()
                              End Sub)
                 End Sub)
    End Sub

    <Fact>
    Public Sub GetPlugins_FetchTheGuideAndTheReservationsThenRedraw()
        ' Both get_epg plug-ins share one setting, separated by a comma, in the order they are
        ' expected to run.
        Dim root = Install("<Plugin_GetEpg>GetA.exe,GetB.exe</Plugin_GetEpg><Plugin_GetRec>RecA.exe</Plugin_GetRec>")
        ' GetA writes a guide for the day after tomorrow, so a third tab shows its file was read;
        ' GetB writes nothing.
        Plugin(root, "get_epg", "GetA", "printf '" & Prog(2, "5", "NHK1", "05:00", "12:00", "X", "") & "\r\n' > ../../data/epg/" & D(2, "yyMMdd") & "_a.dat")
        Plugin(root, "get_epg", "GetB")
        ' RecA writes recA.dat with reservation 301, which must appear beside 101.
        Plugin(root, "get_rec", "RecA", "printf '301,NHK1," & D(0, "yyyy,MM,dd") & ",,,,,06:00,07:00,X,,,FF8000,R1,,,True,\r\n' > ../../data/rec/recA.dat")
        Dim log = Harness.Run(Path.Combine(root, "EpgNavi.exe"), "Part001MainEpgNaviTests.Fetch")
        Assert.Contains("EPG 全て巡回|GetA|GetB", log)
        Assert.Contains("TABS " & D(0, "yyMMdd") & " " & D(1, "yyMMdd") & " " & D(2, "yyMMdd") & " sel=" & D(0, "yyMMdd"), log)
        Assert.Contains("BOXES rec1.dat:101 recA.dat:301", log)
        ' The plug-ins run one after another in the configured order, and the get_rec plug-in is
        ' passed EpgNavi rather than DAYS=8.
        Assert.Equal("GetA DAYS=8" & vbLf & "GetB DAYS=8" & vbLf & "RecA EpgNavi" & vbLf, Calls(root))
    End Sub

    Public Shared Sub ActOnProgramme(f As Form)
        ' A right press on programme 3, second column at 13:00, selects it and opens its menu,
        ' whose first item is ActE.
        Press(f, MouseButtons.Right, 160, Y(13, 0))
        CType(Ui.Field(f, "cms_Program"), ContextMenuStrip).Items(0).PerformClick()
        ' Then a double-click on it runs the plug-in chosen for that.
        WhenDone(Function() Status(f).Contains("レコーダー情報取得完了"),
                 Sub()
                     ' Selects programme 3 again before the double-click, which acts on the
                     ' selected programme.
                     Press(f, MouseButtons.Left, 160, Y(13, 0))
                     Ui.Invoke(f, "pb_Program_DoubleClick", Grid(f), EventArgs.Empty)
                     ' The act plug-in runs on its own thread, and the window closes only once the
                     ' field holding that thread is cleared.
                     WhenDone(Function() Ui.Field(f, "ActEpg_Thread") Is Nothing, Sub() f.Close())
                 End Sub)
    End Sub

    <Fact>
    Public Sub ActEpg_RunsOnTheProgrammeThenRefetchesAndRedraws()
        ' With chk_ActEpgGetRec set and RecA as the get_rec plug-in, the test expects RecA to run
        ' after ActE; cmb_ProgramClick names ActE as the double-click action.
        Dim root = Install("<chk_ActEpgGetRec>true</chk_ActEpgGetRec><cmb_ProgramClick>ActE</cmb_ProgramClick><Plugin_ActEpg>ActE.exe</Plugin_ActEpg><Plugin_GetRec>RecA.exe</Plugin_GetRec>")
        ' The act_epg plug-in is a managed exe whose Comments name a reservation interface (Tests.exe).
        Dim act = Path.Combine(root, "plugin", "act_epg")
        Directory.CreateDirectory(act)
        File.Copy(Path.Combine(Harness.OutDir, "tests", "Tests.exe"), Path.Combine(act, "ActE.exe"))
        ' ActE.reget names the get_rec plug-in to run afterwards and ActE.reload sits beside it;
        ' the test expects both files gone at the end.
        Harness.WriteData(Path.Combine(act, "ActE.reget"), "RecA")
        File.WriteAllText(Path.Combine(act, "ActE.reload"), "")
        Plugin(root, "get_rec", "RecA")
        Dim log = Harness.RunWith(Path.Combine(root, "EpgNavi.exe"), "Part001MainEpgNaviTests.ActOnProgramme", "--trace=M:System.Diagnostics.Process:Start")
        ' Both starts, from the menu and from the double-click, must pass ActE.exe the guide file
        ' and programme ID 3.
        Assert.Equal(2, log.Where(Function(l) l.Contains("Process:Start (string,string)") AndAlso l.Contains("ActE.exe]") AndAlso l.Contains("FILE=" & D(0, "yyMMdd") & "_t.dat ID=3]")).Count())
        ' RecA ran once in total, so only one of the two runs led to a refetch.
        Assert.Equal("RecA EpgNavi" & vbLf, Calls(root))
        Assert.False(File.Exists(Path.Combine(act, "ActE.reget")) OrElse File.Exists(Path.Combine(act, "ActE.reload")))
    End Sub

    Public Shared Sub ActOnReservation(f As Form)
        ' A fetch rebuilds the tabs first: the reservation's day must survive it.
        Ui.Invoke(f, "Down_Finish")
        ' The box is still found by name after Down_Finish, which shows the reservation's day tab
        ' survived the rebuild.
        Dim box = Grid(f).Controls("rec1.dat:101")
        ' A right press on the box itself, at (5, 5) within it, opens the reservation menu rather
        ' than the programme menu.
        Ui.Invoke(f, "pb_Reserved_MouseDown", box, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
        Dim menu = CType(Ui.Field(f, "cms_Reserved"), ContextMenuStrip)
        Ui.Log("MENU " & menu.Visible & " TIP " & CStr(Ui.Field(f, "str_ToolTip")))
        menu.Items(0).PerformClick()
        WhenDone(Function() Ui.Field(f, "ActRec_Thread") Is Nothing,
                 Sub()
                     ' ActR deleted rec1.dat and created ActR.reload, so a count of 0 shows the
                     ' program reloaded the reservations.
                     Ui.Log("BOXES " & Grid(f).Controls.Cast(Of Control).Count(Function(c) c.Name <> ""))
                     f.Close()
                 End Sub)
    End Sub

    <Fact>
    Public Sub ActRec_RunsOnTheReservationThenReloads()
        Dim root = Install("<Plugin_ActRec>ActR.exe</Plugin_ActRec>")
        ' The script removes the reservation file and leaves a reload marker, so it behaves like a
        ' plug-in that cancels a reservation.
        Plugin(root, "act_rec", "ActR", "rm ../../data/rec/rec1.dat; touch ActR.reload")
        Dim log = Harness.Run(Path.Combine(root, "EpgNavi.exe"), "Part001MainEpgNaviTests.ActOnReservation")
        Assert.Contains(log, Function(l) l.StartsWith("MENU True TIP 【予約情報】 10:00～11:00　R1 終日映画 "))
        Assert.Contains("BOXES 0", log)
        ' The act_rec plug-in is given the reservation's file, its ID, the broadcast date as
        ' yyMMdd and the channel.
        Assert.Equal("ActR FILE=rec1.dat ID=101 DATE=" & D(0, "yyMMdd") & " CHANNEL=NTV4" & vbLf, Calls(root))
        Assert.False(File.Exists(Path.Combine(root, "plugin", "act_rec", "ActR.reload")))
    End Sub

    Public Shared Sub Chase(f As Form)
        Select Case f.GetType().Name
            Case "FormMain"
                ' Selects programme 1 so the chase entry has a programme to add.
                Press(f, MouseButtons.Left, 50, Y(6, 0))
                Later(f, Sub()
                             ' Queued so it runs after the press and this script have returned;
                             ' FormChase is then handled by its own case.
                             CType(Ui.Field(f, "mnu_Favorite"), ToolStripMenuItem).PerformClick()
                             f.Close()
                         End Sub)
            Case "FormChase"
                ' The dialog shows the channel's display name, not its ID, with the programme's
                ' title.
                Ui.Log("CHASE " & CType(Ui.Field(f, "txt_Channel"), Control).Text & " " & CType(Ui.Field(f, "txt_Title"), Control).Text)
                Ui.Click(f, "btn_Ok")
        End Select
    End Sub

    <Fact>
    Public Sub Chase_AddsTheProgrammeToProgramChase()
        Dim root = Install("<Plugin_ActEpg>search_google.exe</Plugin_ActEpg>")
        Harness.WriteData(Path.Combine(root, "program_chase.txt"), "NTV4,終日映画")
        Assert.Contains("CHASE ＮＨＫ総合 朝のドラマ", Harness.Run(Path.Combine(root, "EpgNavi.exe"), "Part001MainEpgNaviTests.Chase"))
        ' The new entry is appended after the existing line as channel ID and title, and each line
        ' ends in CRLF.
        Assert.Equal("NTV4,終日映画" & vbCrLf & "NHK1,朝のドラマ" & vbCrLf, File.ReadAllText(Path.Combine(root, "program_chase.txt"), Harness.Enc))
    End Sub

    ' ---- the search bar and the other windows ----

    Public Shared Sub SearchBar(f As Form)
        Dim genre = CType(Ui.Field(f, "cmb_SearchGenre"), ComboBox)
        ' Each hit is the guide file name followed directly by the programme ID; hits are joined
        ' by commas, then the status text follows.
        Dim hits = Function() String.Join(",", CType(Ui.Field(f, "ary_SearchHitID"), ArrayList).ToArray()) & " " & Status(f)
        ' Genre ドラマ matches only programme 1 on today's tab, one hit, though tomorrow's guide
        ' holds a drama too.
        genre.SelectedItem = "ドラマ"
        Ui.Click(f, "btn_Search")
        Ui.Log("GENRE " & hits() & " " & (CType(Ui.Field(f, "img_Program"), Drawing.Bitmap).GetPixel(160, Y(10, 0)).G > 240))
        ' Setting the genre back to its first entry leaves the keyword alone deciding the next
        ' search.
        genre.SelectedIndex = 0
        CType(Ui.Field(f, "cmb_SearchKeyWord"), Control).Text = "映画"
        Ui.Click(f, "btn_Search")
        Ui.Log("KEYWORD " & hits())
        CType(Ui.Field(f, "cmb_SearchKeyWord"), Control).Text = ""
        ' With the keyword empty and chk_Keyword checked, the search uses the terms from
        ' keyword_favorite.txt, here スポーツ, which matches programme 2.
        CType(Ui.Field(f, "chk_Keyword"), CheckBox).Checked = True
        Ui.Click(f, "btn_Search")
        Ui.Log("FAVORITE " & hits())
        f.Close()
    End Sub

    <Fact>
    Public Sub SearchBar_HighlightsByGenreKeywordAndFavourites()
        Dim root = Install()
        Harness.WriteData(Path.Combine(root, "keyword_favorite.txt"), "スポーツ")
        Dim log = Harness.Run(Path.Combine(root, "EpgNavi.exe"), "Part001MainEpgNaviTests.SearchBar")
        Dim f = D(0, "yyMMdd") & "_t.dat"
        Assert.Contains("GENRE " & f & "1 検索結果：1件 True", log)
        Assert.Contains("KEYWORD " & f & "3 検索結果：1件", log)
        Assert.Contains("FAVORITE " & f & "2 検索結果：1件", log)
        ' Only the typed keyword 映画 enters the history; the genre search and the favourites search
        ' add nothing.
        Assert.Equal({"映画"}, File.ReadAllLines(Path.Combine(root, "keyword_history.txt"), Harness.Enc))
    End Sub

    Public Shared Sub OtherWindows(f As Form)
        Select Case f.GetType().Name
            Case "FormMain"
                ' The search list opens as its own window, and the Case Else branch closes it.
                Ui.Click(f, "btn_SearchList")
                Later(f, Sub()
                             ' Saving settings from the menu redraws the guide, and GRID checks
                             ' that programme 1 keeps its genre colour afterwards.
                             Ui.Click(f, "mnu_Config")
                             Ui.Log("GRID " & Hex(CType(Ui.Field(f, "img_Program"), Drawing.Bitmap).GetPixel(100, Y(10, 0)).ToArgb()))
                             ' rec2.dat is on a channel the guide lacks, so it lands at Left 0,
                             ' the column holding its title's programme 朝のドラマ; rec1.dat stays at
                             ' 109.
                             Ui.Log("BOXES " & String.Join(" ", Grid(f).Controls.Cast(Of Control).Where(Function(c) c.Name <> "").Select(Function(c) c.Name & "@" & c.Left)))
                             Ui.Click(f, "mnu_Version")
                             f.Close()
                         End Sub)
            Case "FormVersion"
                Ui.Log("VERSION " & CType(Ui.Field(f, "lbl_Version"), Label).Text)
                f.Close()
            Case "FormConfig"
                Ui.Click(f, "btn_OK")
            Case Else
                f.Close()
        End Select
    End Sub

    ''' <summary>Settings saved from the menu leave the guide and its reservations drawn on its new canvas.</summary>
    <Fact>
    Public Sub Windows_SearchListSettingsAndVersionOpen()
        Dim root = Install("<Plugin_GetEpg>Get_RdStyle.exe</Plugin_GetEpg>")
        ' A reservation on a channel the guide doesn't show is placed by its programme's title.
        Harness.WriteData(Path.Combine(root, "data", "rec", "rec2.dat"), "201,BS1," & D(0, "yyyy,MM,dd") & ",,,,,06:00,07:00,朝のドラマ,,,FF8000,R1,,,True,")
        Dim log = Harness.Run(Path.Combine(root, "EpgNavi.exe"), "Part001MainEpgNaviTests.OtherWindows")
        Assert.Equal({"FORM FormMain: EpgNavi", "FORM FormSearch: 一覧検索", "FORM FormConfig: 設定", "MSG 設定保存: 正常に保存しました。", "GRID FFFFDDEE",
                      "BOXES rec2.dat:201@0 rec1.dat:101@109", "FORM FormVersion: EpgNavi バージョン情報", "VERSION ver.1.0.0 (0)", "EXIT 0"},
                     log.Where(Function(l) Not l.StartsWith("ERR ")).ToArray())
    End Sub

    Public Shared Sub ChannelUrl(f As Form)
        ' A right press on the header at x 10 opens the channel menu for the first channel.
        Ui.Invoke(f, "pb_ColumnHeader_MouseDown", Nothing, New MouseEventArgs(MouseButtons.Right, 1, 10, 10, 0))
        Dim menu = CType(Ui.Field(f, "cms_Channel"), ContextMenuStrip)
        Ui.Log("MENU " & menu.Visible)
        ' Item 0 opens the web page stored as the last field of that channel's line in
        ' user_channel.dat.
        menu.Items(0).PerformClick()
        f.Close()
    End Sub

    <Fact>
    Public Sub ChannelHeader_OpensTheChannelsWebPage()
        Dim root = Install()
        Dim log = Harness.RunWith(Path.Combine(root, "EpgNavi.exe"), "Part001MainEpgNaviTests.ChannelUrl", "--trace=M:System.Diagnostics.Process:Start")
        Assert.Contains("MENU True", log)
        ' Mono's shell cannot open a URL; the trace shows the call.
        Assert.Contains(log, Function(l) l.Contains("Process:Start (string)") AndAlso l.Contains("[STRING:") AndAlso l.Contains("http://localhost/nhk"))
    End Sub

    Public Shared Sub CloseWindow(f As Form)
        ' Width and place change just before closing, so config.xml can only hold these values if
        ' closing saved them.
        f.Width = 700
        f.Location = New Drawing.Point(30, 40)
        Ui.Click(f, "mnu_Close")
    End Sub

    <Fact>
    Public Sub Close_SavesSizeAndPlaceAndDeletesOldGuides()
        ' With nud_FileDelete at 3, the guide from three days back is deleted and the one from two
        ' days back is kept.
        Dim root = Install("<nud_FileDelete>3</nud_FileDelete>")
        Harness.WriteData(Path.Combine(root, "data", "epg", D(-3, "yyMMdd") & "_old.dat"), Prog(-3, "9", "NHK1", "05:00", "12:00", "古い", ""))
        Harness.WriteData(Path.Combine(root, "data", "epg", D(-2, "yyMMdd") & "_new.dat"), Prog(-2, "9", "NHK1", "05:00", "12:00", "新しい", ""))
        Assert.Contains("EXIT 0", Harness.Run(Path.Combine(root, "EpgNavi.exe"), "Part001MainEpgNaviTests.CloseWindow"))
        Dim xml = File.ReadAllText(Path.Combine(root, "config.xml"))
        Assert.Contains("<nud_WindowSizeWidth>700</nud_WindowSizeWidth>", xml)
        Assert.Contains("<int_WindowLocate_x>30</int_WindowLocate_x>", xml)
        Assert.Contains("<int_WindowLocate_y>40</int_WindowLocate_y>", xml)
        ' Today's and tomorrow's guide files remain, along with the day -2 file.
        Assert.Equal({D(-2, "yyMMdd") & "_new.dat", D(0, "yyMMdd") & "_t.dat", D(1, "yyMMdd") & "_t.dat"},
                     Directory.GetFiles(Path.Combine(root, "data", "epg")).Select(Function(p) Path.GetFileName(p)).OrderBy(Function(n) n).ToArray())
    End Sub
End Class
