''' <summary>007 RESERVE_RD: reserves a programme through the recorder's iEPG call-back.</summary>
Public Class Part007ReserveRdTests
    ''' <summary>The waiting window closes itself once the recorder has called back.</summary>
    Public Shared Sub Wait(f As Form)
    End Sub

    <Fact>
    Public Sub Reserve_TheRecorderCallsBackAndReservesTheProgramme()
        ' The recorder is shared by both runs, so its list grows from one reservation to two.
        Using rec As New Harness.Recorder()
            Dim root = Harness.NewInstall()
            Harness.WriteData(Path.Combine(root, "user_channel.dat"), "0,area1.dat,A01,ch1.dat,NHK1,011,ＮＨＫ総合,1,http://localhost/")
            ' Programme 9 at 25:00 is there to check the day rollover in the second run.
            Harness.WriteData(Path.Combine(root, "data", "epg", "261215_test.dat"), "8,ch1.dat,NHK1,2026,12,15,21:00,21:54,ニュース９,副題,詳細,ニュース,,,,,,,,",
                              "9,ch1.dat,NHK1,2026,12,15,25:00,25:30,深夜便,副題,詳細,ニュース,,,,,,,,")
            ' The shell cannot open a URL under Mono: the settings name a browser, curl.
            File.WriteAllText(Path.Combine(root, "plugin", "act_epg", "RESERVE_RD.config"), "<?xml version=""1.0""?><ClassXml><RD_IP>127.0.0.1</RD_IP>" &
                "<RD_Port>" & rec.Port & "</RD_Port><Response_Port>10480</Response_Port><Host_Auto>true</Host_Auto><Host_Select>false</Host_Select>" &
                "<Extend_Time>60</Extend_Time><Browser_Select>true</Browser_Select><Browser_Path>/usr/bin/curl</Browser_Path></ClassXml>")
            ' The Wait script leaves FormWait alone, and the run must end with exit code 0 once
            ' the recorder has called back.
            Dim log = Harness.Run(Path.Combine(root, "plugin", "act_epg", "RESERVE_RD.exe"), "Part007ReserveRdTests.Wait", "FILE=261215_test.dat", "ID=8")
            Assert.Contains("FORM FormWait: RD_IEPG", log)
            Assert.Contains("EXIT 0", log)
            ' The date gains its weekday, and subtitle and detail are joined with a literal
            ' backslash-r-backslash-n, since VB strings do not treat \r\n as escapes.
            Assert.Equal({"101,ON,ニュース９,R1,ＮＨＫ総合,2026/12/15(火),21:00,21:54,副題\r\n詳細"}, rec.Lines("list"))
            ' A programme listed past midnight (25:00) is on the next day.
            Harness.Run(Path.Combine(root, "plugin", "act_epg", "RESERVE_RD.exe"), "Part007ReserveRdTests.Wait", "FILE=261215_test.dat", "ID=9")
            ' 25:00 to 25:30 on the 15th is stored as 01:00 to 01:30 on 2026/12/16(水), as
            ' reservation 102.
            Assert.Equal("102,ON,深夜便,R1,ＮＨＫ総合,2026/12/16(水),01:00,01:30,副題\r\n詳細", rec.Lines("list").Last())
        End Using
    End Sub

    Public Shared Sub SaveSettings(f As Form)
        Ui.SetText(f, "txt_RD_IP", "127.0.0.1")
        CType(Ui.Field(f, "nud_RD_PORT"), NumericUpDown).Value = 18085
        ' Saved as a tick, read back by ShowSettings as True.
        CType(Ui.Field(f, "chk_EndTime1plus"), CheckBox).Checked = True
        CType(Ui.Field(f, "rbo_BrowserSelect"), RadioButton).Checked = True
        Ui.SetText(f, "txt_BrowserPath", "/usr/bin/curl")
        Ui.Click(f, "btn_Save")
    End Sub

    Public Shared Sub ShowSettings(f As Form)
        ' Checked is a Boolean, so it is logged as True or False.
        Ui.Log("SETTINGS " & CType(Ui.Field(f, "txt_RD_IP"), TextBox).Text & ":" & CType(Ui.Field(f, "nud_RD_PORT"), NumericUpDown).Value & " " &
            CType(Ui.Field(f, "chk_EndTime1plus"), CheckBox).Checked & " " & CType(Ui.Field(f, "txt_BrowserPath"), TextBox).Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub Settings_SaveAndReload()
        Dim exe = Path.Combine(Harness.NewInstall(), "plugin", "act_epg", "RESERVE_RD.exe")
        ' The second run reopens the dialog, so the SETTINGS line can only come from the saved
        ' file.
        Assert.Contains("MSG 保存完了: 正常に保存されました", Harness.Run(exe, "Part007ReserveRdTests.SaveSettings", "config"))
        Assert.Contains("SETTINGS 127.0.0.1:18085 True /usr/bin/curl", Harness.Run(exe, "Part007ReserveRdTests.ShowSettings", "config"))
    End Sub
End Class
