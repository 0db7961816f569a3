''' <summary>004 RESERVE_RD_ASSIST: presses the recorder's remote keys that bring its own guide to a programme.</summary>
Public Class Part004ReserveRdAssistTests
    ''' <summary>An install with a programme at 21:00 on DAY, and settings pointing at PORT; returns the exe.</summary>
    Private Shared Function Install(port As Integer, day As Date, ByRef file As String) As String
        Dim root = Harness.NewInstall()
        ' The file is named after the day, for example 261215_test.dat, and the tests pass that
        ' name as FILE=.
        file = Format(day, "yyMMdd") & "_test.dat"
        Harness.WriteData(Path.Combine(root, "data", "epg", file), "8,ch1.dat,NHK1," & Format(day, "yyyy,MM,dd") & ",21:00,21:54,ニュース９,,,ニュース,,,,,,,,")
        IO.File.WriteAllText(Path.Combine(root, "plugin", "act_epg", "RESERVE_RD_ASSIST.config"),
            "<?xml version=""1.0""?><ClassXml><RD_IP>127.0.0.1</RD_IP><RD_Port>" & port & "</RD_Port><RD_UserName>u</RD_UserName><RD_Password /></ClassXml>")
        Return Path.Combine(root, "plugin", "act_epg", "RESERVE_RD_ASSIST.exe")
    End Function

    ''' <summary>The keys for that programme at this hour: menu, guide, search, end, a CH+ a day (7 at most), a date key a time band, end.</summary>
    Private Shared Function Expected(days As Integer) As String()
        ' Computed from the current hour when the test runs.
        Dim h = Now.Hour
        ' The count is capped at 7, and from 22:00 on one day fewer is counted; days 2 at 15:00
        ' gives 2, days 9 gives 7.
        Dim c0 = Math.Min(7, If(h >= 22, days - 1, days))
        ' Hours 22, 23 and 0 never reach the 22-entry table; they give -1, so c4 is 4. At 15:00
        ' the table gives 3 and c4 is 0; at 09:00 it gives 1 and c4 is 2; from 18:00 to 21:00 it
        ' gives 4 and c4 is -1.
        Dim c4 = 3 - If(h >= 22 OrElse h = 0, -1, {0, 0, 0, 0, 0, 1, 1, 1, 1, 1, 2, 2, 2, 2, 3, 3, 3, 3, 4, 4, 4, 4}(h))
        ' A positive c4 repeats C4 that many times, a negative one repeats CC by its absolute
        ' value, and zero adds neither; at 15:00 with days 2 the result is 6D 53 45 44 C0 C0 44.
        Return {"6D", "53", "45", "44"}.Concat(Enumerable.Repeat("C0", c0)).Concat(Enumerable.Repeat(If(c4 > 0, "C4", "CC"), Math.Abs(c4))).Concat({"44"}).ToArray()
    End Function

    <Fact>
    Public Sub Keys_BringTheRecordersGuideToAProgrammeTwoDaysAhead()
        ' The recorder's port goes into the plug-in's config; what the plug-in sends to it is then
        ' read back as its "keys" lines.
        Using rec As New Harness.Recorder()
            Dim file = ""
            Dim exe = Install(rec.Port, Today.AddDays(2), file)
            Dim log = Harness.Run(exe, "Ui.CloseWindow", "FILE=" & file, "ID=8")
            Assert.Equal(Expected(2), rec.Lines("keys"))
            ' No MSG line at all means the plug-in raised neither an error nor a confirmation.
            Assert.DoesNotContain(log, Function(l) l.StartsWith("MSG"))
        End Using
    End Sub

    <Fact>
    Public Sub Keys_ProgrammeMoreThanAWeekAhead_MovesTheGuideSevenDaysAtMost()
        Using rec As New Harness.Recorder()
            Dim file = ""
            Dim exe = Install(rec.Port, Today.AddDays(9), file)
            Harness.Run(exe, "Ui.CloseWindow", "FILE=" & file, "ID=8")
            ' Nine days ahead gives the same sequence as seven, since Expected caps the C0 count.
            Assert.Equal(Expected(9), rec.Lines("keys"))
        End Using
    End Sub

    <Fact>
    Public Sub Keys_JustAfterMidnight_CountFromTheDayThatHasBegun()
        ' A time zone in which the recorder's owner runs the plug-in at 00:xx.
        Do While Date.UtcNow.Minute = 59 : Threading.Thread.Sleep(1000) : Loop
        ' The loop above waits out minute 59, so the hour cannot roll over between picking the
        ' zone here and running the plug-in.
        Dim utc = Date.UtcNow
        ' The zone is chosen so local time there is in hour 0; Etc/GMT+N is N hours behind UTC, so
        ' UTC hour 5 gives Etc/GMT+5 and UTC hour 15 gives Etc/GMT-9, both landing on 00:xx.
        Dim zone = "Etc/GMT" & If(utc.Hour <= 12, "+" & utc.Hour, "-" & (24 - utc.Hour))
        ' The programme's day is taken from that zone's local date, not the machine's.
        Dim day = TimeZoneInfo.ConvertTimeFromUtc(utc, TimeZoneInfo.FindSystemTimeZoneById(zone)).Date
        Using rec As New Harness.Recorder()
            Dim file = ""
            Dim exe = Install(rec.Port, day.AddDays(2), file)
            ' TZ is set only around the run so the plug-in sees 00:xx, and cleared in Finally so
            ' later tests are not affected.
            Environment.SetEnvironmentVariable("TZ", zone)
            Try
                Harness.Run(exe, "Ui.CloseWindow", "FILE=" & file, "ID=8")
            Finally
                Environment.SetEnvironmentVariable("TZ", Nothing)
            End Try
            ' Two days ahead and four time bands on from 22:00-24:00.
            Assert.Equal({"6D", "53", "45", "44", "C0", "C0", "C4", "C4", "C4", "C4", "44"}, rec.Lines("keys"))
        End Using
    End Sub

    Public Shared Sub SaveSettings(f As Form)
        Ui.SetText(f, "txt_IP", "127.0.0.1")
        ' The port is set as a number on the NumericUpDown, which ShowSettings later reads back as
        ' the text 18085.
        CType(Ui.Field(f, "nud_Port"), NumericUpDown).Value = 18085
        Ui.SetText(f, "txt_ID", "user")
        Ui.SetText(f, "txt_Pass", "pass")
        Ui.Click(f, "btn_OK")
    End Sub

    Public Shared Sub ShowSettings(f As Form)
        ' Every control is read through its Text, so the four values come out space-separated in
        ' the order listed.
        Ui.Log("SETTINGS " & String.Join(" ", {"txt_IP", "nud_Port", "txt_ID", "txt_Pass"}.Select(Function(n) CType(Ui.Field(f, n), Control).Text)))
        f.Close()
    End Sub

    <Fact>
    Public Sub Settings_SaveAndReload()
        Dim exe = Path.Combine(Harness.NewInstall(), "plugin", "act_epg", "RESERVE_RD_ASSIST.exe")
        ' Two separate runs: the first saves the config, the second opens the dialog fresh, so the
        ' SETTINGS line can only come from the saved file.
        Dim log = Harness.Run(exe, "Part004ReserveRdAssistTests.SaveSettings", "config")
        Assert.Contains("MSG 保存完了: 正常に保存されました", log)
        Assert.Contains("SETTINGS 127.0.0.1 18085 user pass", Harness.Run(exe, "Part004ReserveRdAssistTests.ShowSettings", "config"))
    End Sub
End Class
