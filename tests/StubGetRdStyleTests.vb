''' <summary>The get_epg stand-in Get_RdStyle.exe, started as 001 starts it: plugin\get_epg\Get_RdStyle.exe DAYS=n.</summary>
Public Class StubGetRdStyleTests
    <Fact>
    Public Sub GetEpg_WritesEachBroadcastDayOfTheTimetableForTheUsersChannels()
        Dim root = Harness.NewInstall()
        Dim exe = Path.Combine(root, "plugin", "get_epg", "Get_RdStyle.exe")
        ' Before 05:00 the broadcast day is still yesterday's, so at 03:00 the first file written
        ' is yesterday's.
        Dim first = If(Now.Hour < 5, Today.AddDays(-1), Today)
        Harness.WriteData(Path.Combine(root, "plugin", "get_epg", "Get_RdStyle.txt"),
            "# CHANNEL_CODE,曜日,開始,終了,TITLE,...",
            "CH1,月火水木金土日,05:00,06:00,朝の番組,副題,詳細,ドラマ,,新",
            "CH1," & "日月火水木金土"(first.AddDays(1).DayOfWeek) & ",24:30,29:00,深夜の映画,,,映画,,再",
            "CH2,月火水木金土日,12:00,13:00,他局の番組,,,,,")
        Harness.WriteData(Path.Combine(root, "user_channel.dat"), "0,area_rdstyle.dat,13,channel_rdstyle.dat,CH1,011,第一,1,")
        ' DAYS=3 produces exactly three daily files.
        Assert.Contains("EXIT 0", Harness.Run(exe, "Ui.CloseWindow", "DAYS=3"))

        Dim epg = Path.Combine(root, "data", "epg")
        Dim name = Function(d As Date) d.ToString("yyMMdd") & "_rdstyle.dat"
        Assert.Equal({name(first), name(first.AddDays(1)), name(first.AddDays(2))}, Directory.GetFiles(epg).Select(AddressOf Path.GetFileName).OrderBy(Function(f) f))
        Dim morning = Function(d As Date) "1,channel_rdstyle.dat,CH1," & d.ToString("yyyy,MM,dd") & ",05:00,06:00,朝の番組,副題,詳細,ドラマ,,,新,,,,,"
        Assert.Equal({morning(first)}, File.ReadAllLines(Path.Combine(epg, name(first)), Harness.Enc))
        ' After midnight: the broadcast day's file, the calendar date and 0-4 o'clock.
        Assert.Equal({morning(first.AddDays(1)), "2,channel_rdstyle.dat,CH1," & first.AddDays(2).ToString("yyyy,MM,dd") & ",00:30,05:00,深夜の映画,,,映画,,,再,,,,,"},
                     File.ReadAllLines(Path.Combine(epg, name(first.AddDays(1))), Harness.Enc))

        ' The config argument only shows a message that this function has no settings.
        Assert.Contains("MSG 確認: この機能に設定はありません", Harness.Run(exe, "Ui.CloseWindow", "config"))
    End Sub
End Class
