''' <summary>009 RESERVE_RD_POST: registers a programme on the recorder, singly, from its waiting list, and by mail.</summary>
Public Class Part009ReserveRdPostTests
    ''' <summary>
    ''' Tomorrow, so every guide programme lies ahead of the clock when the plug-in reads it. All
    ''' expected dates in the assertions are built from this one value.
    ''' </summary>
    Private Shared ReadOnly Day As Date = Date.Today.AddDays(1)
    ''' <summary>
    ''' The file is named yyMMdd_test.dat. Each run passes it as FILE=, so the plug-in reads the
    ''' programmes that Install writes.
    ''' </summary>
    Private Shared ReadOnly GuideFile As String = Day.ToString("yyMMdd") & "_test.dat"
    ''' <summary>The date as the recorder lists it.</summary>
    Private Shared ReadOnly RdDay As String = Day.ToString("yyyy/MM/dd") & "(" & "日月火水木金土".Substring(Day.DayOfWeek, 1) & ")"

    ''' <summary>
    ''' Two channels, tomorrow's guide, a tracked title, Get_RD's settings and channel names pointed at the
    ''' recorder on PORT, and this plug-in's settings linked to Get_RD as its dialog saves them.
    ''' </summary>
    Private Shared Function Install(port As Integer, ByRef exe As String) As String
        ' A fresh install root for each test. Every file below goes under it, and callers get back
        ' only this root and, through ByRef, the plug-in's exe path.
        Dim root = Harness.NewInstall()
        ' The full-width names in these rows are the ones Get_RD.ChannelConvert pairs with NHK1
        ' and NTV. They are also the channel names the recorder's list shows in the assertions.
        Harness.WriteData(Path.Combine(root, "user_channel.dat"), "0,area1.dat,A01,ch1.dat,NHK1,011,ＮＨＫ総合,1,http://localhost/",
            "1,area1.dat,A01,ch2.dat,NTV,041,日本テレビ,4,http://localhost/")
        ' Commas rather than slashes, so year, month and day land as three separate guide fields.
        Dim d = Day.ToString("yyyy,MM,dd")
        ' IDs 8, 9 and 10 are what the runs select with ID=. ID 10 is listed at 25:00, which the
        ' second run of the Register test expects to appear as 01:00 on the following day.
        Harness.WriteData(Path.Combine(root, "data", "epg", GuideFile), "8,ch2.dat,NTV," & d & ",21:00,21:54,夜のドラマ,第1話,あらすじ,ドラマ,,,,,,,,",
            "9,ch1.dat,NHK1," & d & ",22:00,22:30,追跡ニュース,,,報道,,,,,,,,", "10,ch2.dat,NTV," & d & ",25:00,25:30,深夜アニメ,,,アニメ,,,,,,,,")
        ' A tracked title on NHK1. ID 9 (追跡ニュース) matches it, and the waiting-list test expects
        ' that programme to be registered without ever being queued.
        Harness.WriteData(Path.Combine(root, "program_chase.txt"), "NHK1,追跡")
        Directory.CreateDirectory(Path.Combine(root, "data", "rec"))
        ' Get_RD lives under plugin\get_rec. The plug-in's own config names it in RD_Config, so
        ' Get_RD's config supplies the recorder's address, port and login.
        Dim getRec = Path.Combine(root, "plugin", "get_rec")
        File.WriteAllText(Path.Combine(getRec, "Get_RD.config"), "<?xml version=""1.0""?><ClassConfig><RD_Model>1</RD_Model><RD_IP>127.0.0.1</RD_IP>" &
            "<RD_Port>" & port & "</RD_Port><RD_UserID /><RD_Password /></ClassConfig>")
        Harness.WriteData(Path.Combine(getRec, "Get_RD.ChannelConvert"), "ＮＨＫ総合=NHK1", "日本テレビ=NTV")
        exe = Path.Combine(root, "plugin", "act_epg", "RESERVE_RD_POST.exe")
        ' Pre-saved plug-in settings that link Get_RD and set Extend_Time to 60. The first-run
        ' test deletes this file to start without settings.
        File.WriteAllText(Path.ChangeExtension(exe, "config"), "<?xml version=""1.0""?><ClassConfig><RD_Config>Get_RD</RD_Config><Extend_Time>60</Extend_Time></ClassConfig>")
        Return root
    End Function

    ''' <summary>
    ''' Reads a form field through Ui.Field and casts it. The cast throws if the field is not a
    ''' ComboBox.
    ''' </summary>
    Private Shared Function Combo(f As Form, name As String) As ComboBox
        Return CType(Ui.Field(f, name), ComboBox)
    End Function

    ''' <summary>Links the Get_RD plug-in's settings, starts a minute early and saves.</summary>
    Public Shared Sub SaveSettings(f As Form)
        Combo(f, "cmb_RdConfig").SelectedItem = "Get_RD"
        CType(Ui.Field(f, "chk_StartTime1minus"), CheckBox).Checked = True
        Ui.Click(f, "btn_Save")
    End Sub

    <Fact>
    Public Sub Settings_FirstRunLinksTheGetRecPluginAndSaves()
        Dim exe = ""
        Install(0, exe)
        ' With the settings file gone, the plug-in first reports that no settings were found. The
        ' script then fills in the dialog and saves, which writes the file anew.
        File.Delete(Path.ChangeExtension(exe, "config"))
        ' The config argument opens the settings dialog instead of a reservation form.
        Dim log = Harness.Run(exe, "Part009ReserveRdPostTests.SaveSettings", "config")
        Assert.Contains("MSG 設定が見つかりませんでした: 最初に設定を行ってください。", log)
        Assert.Contains("MSG 保存完了: 正常に保存されました", log)
        Dim xml = File.ReadAllText(Path.ChangeExtension(exe, "config"))
        Assert.Contains("<RD_Config>Get_RD</RD_Config>", xml)
        ' Ticking the check box is saved as StartTime1minus set to true.
        Assert.Contains("<StartTime1minus>true</StartTime1minus>", xml)
    End Sub

    ''' <summary>Copies the plug-in as RESERVE_RD_POST2 with its menu name, then cancels the settings.</summary>
    Public Shared Sub CopyPlugin(f As Form)
        ' The script runs for every form that appears. The copy dialog shows up after btn_Copy, so
        ' this branch fills it in and returns, and the settings form is handled below.
        If f.GetType().Name = "FormCopy" Then
            Ui.SetText(f, "txt_FileName", "RESERVE_RD_POST2")
            Ui.SetText(f, "txt_menu", "ＲＤ予約２台目")
            Ui.Click(f, "btn_OK")
            Return
        End If
        Ui.Click(f, "btn_Copy")
        ' Cancelling leaves the original settings file untouched, which the equality check on the
        ' copied config relies on.
        Ui.Click(f, "btn_Cancel")
    End Sub

    <Fact>
    Public Sub Copy_DuplicatesThePluginWithItsSettingsAndMenuName()
        Dim exe = ""
        Install(0, exe)
        Dim log = Harness.Run(exe, "Part009ReserveRdPostTests.CopyPlugin", "config")
        Assert.Contains(log, Function(l) l.StartsWith("MSG 完了: 作成されました。"))
        ' The copy's path without an extension, so its .exe, .config and .menu siblings can each
        ' be checked.
        Dim copy = Path.Combine(Path.GetDirectoryName(exe), "RESERVE_RD_POST2")
        Assert.True(File.Exists(copy & ".exe"))
        Assert.Equal(File.ReadAllText(Path.ChangeExtension(exe, "config")), File.ReadAllText(copy & ".config"))
        ' The menu name is the first line of the .menu file, read in Harness.Enc.
        Assert.Equal("ＲＤ予約２台目", File.ReadAllLines(copy & ".menu", Harness.Enc)(0))
    End Sub

    ''' <summary>Logs what the form shows for the programme, then registers it.</summary>
    Public Shared Sub Register(f As Form)
        ' Logs the title, date, start, end, band and channel, joined by spaces. The tests match
        ' this exact line.
        Ui.Log("SHOWN " & String.Join(" ", CType(Ui.Field(f, "txt_Title"), TextBox).Text, CType(Ui.Field(f, "dtp_Date"), DateTimePicker).Value.ToString("yyyy/MM/dd"),
            CType(Ui.Field(f, "txt_StartTime"), MaskedTextBox).Text, CType(Ui.Field(f, "txt_EndTime"), MaskedTextBox).Text,
            Combo(f, "cmb_Broadcast").Text, Combo(f, "cmb_Channel_list").Text))
        Ui.Click(f, "btn_Regist")
    End Sub

    <Fact>
    Public Sub Register_PostsTheProgrammeOnItsChannelAndAsksToRefetch()
        ' The recorder runs on a local port for this test and is disposed when the test ends.
        Using rec As New Harness.Recorder()
            Dim exe = ""
            Install(rec.Port, exe)
            Dim log = Harness.Run(exe, "Part009ReserveRdPostTests.Register", "FILE=" & GuideFile, "ID=8")
            Assert.Contains("SHOWN 夜のドラマ " & Day.ToString("yyyy/MM/dd") & " 21:00 21:54 地上デジタル 日本テレビ", log)
            Assert.Contains("MSG 登録結果: 正常に登録されました", log)
            ' The recorder holds exactly one entry, numbered 101. It carries the channel's display
            ' name, the recorder-style date RdDay, the times, and the subtitle followed by the
            ' description.
            Assert.Equal({"101,ON,夜のドラマ,TS,日本テレビ," & RdDay & ",21:00,21:54,第1話\r\nあらすじ"}, rec.Lines("list"))
            ' The .reget file next to the exe names Get_RD, so the recorder list is fetched again
            ' through that plug-in.
            Assert.Equal("Get_RD", File.ReadAllText(Path.ChangeExtension(exe, "reget")))
            ' A programme listed past midnight (25:00) is on the next day.
            log = Harness.Run(exe, "Part009ReserveRdPostTests.Register", "FILE=" & GuideFile, "ID=10")
            ' The guide's 25:00 on Day appears as 01:00 on Day+1, and the end time shifts the same
            ' way.
            Assert.Contains("SHOWN 深夜アニメ " & Day.AddDays(1).ToString("yyyy/MM/dd") & " 01:00 01:30 地上デジタル 日本テレビ", log)
        End Using
    End Sub

    ''' <summary>BS and back to terrestrial, quality [VR], encoding R1 then TS; logs the combos, then registers.</summary>
    Public Shared Sub SwitchCombos(f As Form)
        ' Kept in a variable so its Enabled state can be read after the quality and encoding
        ' change.
        Dim bitrate = Combo(f, "cmb_Vbitrate")
        ' Index 1 is the BS band. The channel list is refilled, and the test expects its first
        ' entry, ＢＳ１.
        Combo(f, "cmb_Broadcast").SelectedIndex = 1
        Ui.Log("BS " & Combo(f, "cmb_Channel_list").Text)
        ' Back to terrestrial. The channel is now the first terrestrial entry, not the programme's
        ' own channel, which is why the posted entry names ＮＨＫ総合.
        Combo(f, "cmb_Broadcast").SelectedIndex = 0
        ' Choosing [VR] enables the bitrate combo, logged as "VR True".
        Combo(f, "cmb_Vrate").SelectedItem = "[VR]"
        Ui.Log("VR " & bitrate.Enabled)
        Combo(f, "cmb_Enc_type").SelectedItem = "R1"
        ' Going R1 then TS shows that TS forces the quality to [TS] and disables the bitrate
        ' combo, whatever R1 had set.
        Combo(f, "cmb_Enc_type").SelectedItem = "TS"
        Ui.Log("TS " & Combo(f, "cmb_Vrate").Text & " " & bitrate.Enabled)
        Ui.Click(f, "btn_Regist")
    End Sub

    <Fact>
    Public Sub Combos_BroadcastQualityAndEncodingFollowEachOther_AndABandKeepsItsChannels()
        Using rec As New Harness.Recorder()
            Dim exe = ""
            Install(rec.Port, exe)
            Dim log = Harness.Run(exe, "Part009ReserveRdPostTests.SwitchCombos", "FILE=" & GuideFile, "ID=8")
            Assert.Contains("BS ＢＳ１", log)
            Assert.Contains("VR True", log)
            Assert.Contains("TS [TS] False", log)
            Assert.Equal({"101,ON,夜のドラマ,TS,ＮＨＫ総合," & RdDay & ",21:00,21:54,第1話\r\nあらすじ"}, rec.Lines("list"))
        End Using
    End Sub

    ''' <summary>Logs the broadcast choices, re-reads the recorder's form options, logs them again.</summary>
    Public Shared Sub Reread(f As Form)
        ' Cast(Of String) assumes the combo's items are strings, as the saved .Form file provides
        ' them.
        Ui.Log("BEFORE " & String.Join(",", Combo(f, "cmb_Broadcast").Items.Cast(Of String)))
        ' btn_GetRD fetches the recorder's form options and rewrites the .Form file, then the
        ' combos are refilled from it.
        Ui.Click(f, "btn_GetRD")
        Ui.Log("AFTER " & String.Join(",", Combo(f, "cmb_Broadcast").Items.Cast(Of String)))
        f.Close()
    End Sub

    <Fact>
    Public Sub Reread_RewritesTheFormFileAndRefillsTheCombos()
        Using rec As New Harness.Recorder()
            Dim exe = ""
            Install(rec.Port, exe)
            Dim saved = Path.ChangeExtension(exe, "Form")
            ' Only terrestrial is saved here, so a single band before the re-read makes the added
            ' BS band visible afterwards.
            Harness.WriteData(saved, "ary_Broadcast=地上デジタル", "ary_Broadcast_value=2", "ary_uvd_ch_text=日本テレビ", "ary_uvd_ch_value=041")
            Dim log = Harness.Run(exe, "Part009ReserveRdPostTests.Reread", "FILE=" & GuideFile, "ID=8")
            Assert.Contains("BEFORE 地上デジタル", log)
            Assert.Contains("MSG 保存完了: 正常に取得されました", log)
            Assert.Contains("AFTER 地上デジタル,BSデジタル", log)
            ' After the re-read, the rewritten file lists the recorder's BS channel names.
            Assert.Contains("ary_bsd_ch_text=ＢＳ１,ＢＳプレミアム", File.ReadAllLines(saved, Harness.Enc))
        End Using
    End Sub

    ''' <summary>Saves the drama genre as the preset ドラマ用.</summary>
    Public Shared Sub SavePreset(f As Form)
        ' The name is typed rather than selected, so the save adds a new preset.
        Combo(f, "cmb_Setting").Text = "ドラマ用"
        ' Genre index 5 is stored as the preset's second field ("ドラマ用,5,"). It shows as ドラマ全般 when
        ' the preset is applied.
        Combo(f, "cmb_Genre").SelectedIndex = 5
        Ui.Click(f, "btn_ConfigSetSave")
        f.Close()
    End Sub

    ''' <summary>Applies the first preset, then deletes it.</summary>
    Public Shared Sub ApplyAndDeletePreset(f As Form)
        ' Before any preset is applied, the genre shows its default, ジャンルなし.
        Ui.Log("GENRE " & Combo(f, "cmb_Genre").Text)
        ' Index 0 is the only preset, the one just saved.
        Combo(f, "cmb_Setting").SelectedIndex = 0
        Ui.Log("GENRE " & Combo(f, "cmb_Genre").Text)
        Ui.Click(f, "btn_ConfigSetDel")
        f.Close()
    End Sub

    <Fact>
    Public Sub Presets_SaveApplyDelete()
        Using rec As New Harness.Recorder()
            Dim exe = ""
            Install(rec.Port, exe)
            Dim log = Harness.Run(exe, "Part009ReserveRdPostTests.SavePreset", "FILE=" & GuideFile, "ID=8")
            Assert.Contains("MSG 完了: 追加しました", log)
            Dim presets = Path.ChangeExtension(exe, "setting")
            Assert.StartsWith("ドラマ用,5,", File.ReadAllText(presets, Harness.Enc))
            log = Harness.Run(exe, "Part009ReserveRdPostTests.ApplyAndDeletePreset", "FILE=" & GuideFile, "ID=8")
            ' Exactly two GENRE lines are logged, default first and then the applied preset.
            Assert.Equal({"GENRE ____ ジャンルなし", "GENRE ____ ドラマ全般"}, log.Where(Function(l) l.StartsWith("GENRE")))
            Assert.Contains("MSG 完了: 削除しました", log)
            ' Deleting the only preset leaves the .setting file empty.
            Assert.Equal("", File.ReadAllText(presets))
        End Using
    End Sub

    ''' <summary>
    ''' Queues the current programme on the waiting list. Nothing is posted to the recorder, as the
    ''' empty list check confirms.
    ''' </summary>
    Public Shared Sub AddToWaitingList(f As Form)
        Ui.Click(f, "btn_RegistList")
    End Sub

    ''' <summary>Opens the waiting list, logs its rows and registers them.</summary>
    Public Shared Sub RegisterWaitingList(f As Form)
        If f.GetType().Name = "FormReserveList" Then
            For Each row As DataGridViewRow In CType(Ui.Field(f, "dgv_ReserveList"), DataGridView).Rows
                ' Cells 0, 1 and 2 hold the tick, the band with channel, and the title.
                Ui.Log("ROW " & CStr(row.Cells(0).Value) & " " & CStr(row.Cells(1).Value) & " " & CStr(row.Cells(2).Value))
            Next
            Ui.Click(f, "btn_Regist")
            Return
        End If
        ' Opens the waiting list, which the branch above handles, then closes the reservation
        ' form.
        Ui.Click(f, "btn_ReserveList")
        f.Close()
    End Sub

    <Fact>
    Public Sub WaitingList_AddsAProgrammeThenRegistersItWithTheTrackedOnes()
        Using rec As New Harness.Recorder()
            Dim exe = ""
            Install(rec.Port, exe)
            Dim log = Harness.Run(exe, "Part009ReserveRdPostTests.AddToWaitingList", "FILE=" & GuideFile, "ID=8")
            Assert.Contains("MSG : 予約待機に登録しました", log)
            Dim waiting = File.ReadAllText(Path.ChangeExtension(exe, "ReserveList"), Harness.Enc)
            ' The date is written with invariant-culture weekday abbreviations. The options after
            ' the times begin with bExec=ON&.
            Assert.StartsWith("地上デジタル 日本テレビ,夜のドラマ," & Day.ToString("yyyy/MM/dd(ddd)", Globalization.CultureInfo.InvariantCulture) & ",21:00,21:54,bExec=ON&", waiting)
            Assert.Empty(rec.Lines("list"))
            ' The run uses ID 9, the tracked title. The list then shows the queued drama and the
            ' tracked news.
            log = Harness.Run(exe, "Part009ReserveRdPostTests.RegisterWaitingList", "FILE=" & GuideFile, "ID=9")
            Assert.Contains("ROW True 地上デジタル 日本テレビ 夜のドラマ", log)
            Assert.Contains("ROW True ＮＨＫ総合 追跡ニュース", log)
            Assert.Contains("MSG 完了: 正常に登録されました", log)
            ' Both are posted in list order as entries 101 and 102. The news has no subtitle or
            ' description, so its entry ends in a bare comma.
            Assert.Equal({"101,ON,夜のドラマ,TS,日本テレビ," & RdDay & ",21:00,21:54,第1話\r\nあらすじ", "102,ON,追跡ニュース,TS,ＮＨＫ総合," & RdDay & ",22:00,22:30,"},
                rec.Lines("list"))
        End Using
    End Sub

    ''' <summary>Enters the mail settings (SMTP port from SMTP_PORT), logs the body and sends it.</summary>
    Public Shared Sub MailSettingsAndSend(f As Form)
        If f.GetType().Name = "FormConfigMail" Then
            Ui.SetText(f, "txt_MailFrom", "epg@example.com")
            Ui.SetText(f, "txt_MailTo", "rd@example.com")
            Ui.SetText(f, "txt_Smtp", "127.0.0.1")
            ' The port reaches the script through SMTP_PORT, which the test sets before the run.
            Ui.SetText(f, "txt_SmtpPort", Environment.GetEnvironmentVariable("SMTP_PORT"))
            Ui.SetText(f, "txt_RdMailPass", "rdpass")
            Ui.Click(f, "btn_OK")
            Return
        End If
        ' btn_MailAdd opens the mail settings dialog, which the branch above fills in.
        Ui.Click(f, "btn_MailAdd")
        ' Ticking 実行 off and on again rebuilds the body with the new settings.
        CType(Ui.Field(f, "chk_BExec"), CheckBox).Checked = False
        CType(Ui.Field(f, "chk_BExec"), CheckBox).Checked = True
        Ui.Log("BODY " & CType(Ui.Field(f, "txt_MailBody"), TextBox).Text)
        Ui.Click(f, "btn_MailSend")
    End Sub

    <Fact>
    Public Sub Mail_SettingsSavedThenTheReservationIsMailed()
        Dim mail = Path.Combine(Path.GetTempPath(), "epgnavi-mail-" & Guid.NewGuid().ToString("N").Substring(0, 8))
        ' Binding port 0 makes the system pick a free port. The listener is stopped right away so
        ' the SMTP server can bind that port.
        Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        free.Start()
        Dim port = CType(free.LocalEndpoint, Net.IPEndPoint).Port
        free.Stop()
        ' A local SMTP server from Debian's python3-aiosmtpd, storing what it receives in a Maildir.
        Using smtp = Process.Start(New ProcessStartInfo("aiosmtpd", "-n -l 127.0.0.1:" & port & " -c aiosmtpd.handlers.Mailbox " & mail) With {.UseShellExecute = False})
            Using rec As New Harness.Recorder()
                Dim exe = ""
                Install(rec.Port, exe)
                Environment.SetEnvironmentVariable("SMTP_PORT", CStr(port))
                ' Waits up to 50 × 100 ms = 5 s for the Maildir to appear, taken as the sign that
                ' the server has started.
                For i = 1 To 50
                    If Directory.Exists(mail) Then Exit For
                    Threading.Thread.Sleep(100)
                Next
                Dim log As List(Of String)
                Try
                    log = Harness.Run(exe, "Part009ReserveRdPostTests.MailSettingsAndSend", "FILE=" & GuideFile, "ID=8")
                Finally
                    ' The server is killed whether the run succeeds or throws, and before the
                    ' assertions. The mail has already been delivered by then.
                    smtp.Kill()
                End Try
                Assert.Contains("MSG 保存完了: 正常に保存されました", log)
                Assert.Contains("<Mail_SmtpPort>" & port & "</Mail_SmtpPort>", File.ReadAllText(Path.ChangeExtension(exe, "config")))
                Assert.Contains("MSG 送信成功: 送信しました", log)
                ' The expected command: password, date as yyyyMMdd, times as HHmm, D plus the
                ' channel name, fixed options, then CRLF and the title.
                Dim body = "open rdpass prog add " & Day.ToString("yyyyMMdd") & " 2100 2154 D日本テレビ RT1 SH KN HN ELN RY " & vbCrLf & "夜のドラマ"
                Assert.Contains("BODY " & body.Replace(vbCrLf, " "), log)
                ' The one mail's body, quoted-printable Shift-JIS.
                Dim raw = File.ReadAllText(Directory.GetFiles(Path.Combine(mail, "new")).Single(), Encoding.ASCII).Replace(vbCrLf, vbLf)
                ' The body starts after the first blank line. Soft breaks "=" + LF are removed,
                ' the trailing newline is trimmed, and hard breaks go back to CRLF.
                Dim qp = raw.Substring(raw.IndexOf(vbLf & vbLf) + 2).Replace("=" & vbLf, "").TrimEnd(vbLf(0)).Replace(vbLf, vbCrLf)
                Dim bytes As New List(Of Byte)
                For i = 0 To qp.Length - 1
                    ' "=" followed by two hex digits becomes one byte (for example, "=3D" gives
                    ' 0x3D), and i += 2 skips those digits. Any other character is taken as its
                    ' own byte.
                    If qp(i) = "="c Then bytes.Add(Convert.ToByte(qp.Substring(i + 1, 2), 16)) : i += 2 Else bytes.Add(CByte(AscW(qp(i))))
                Next
                ' Decoding the bytes with Harness.Enc must give back exactly the body the form
                ' showed.
                Assert.Equal(body, Harness.Enc.GetString(bytes.ToArray()))
            End Using
        End Using
    End Sub
End Class
