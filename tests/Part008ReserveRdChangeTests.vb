''' <summary>008 RESERVE_RD_CHANGE: the act_rec plug-in that changes or deletes a reservation on the recorder.</summary>
Public Class Part008ReserveRdChangeTests
    ''' <summary>
    ''' Two ON reservations; 101 is the one the tests change, and 102 on 日本テレビ is the one that stays
    ''' after a delete.
    ''' </summary>
    Private Shared ReadOnly Seed As String() = {"101,ON,ニュース７,R1,ＮＨＫ総合,2030/05/09,19:00,19:30", "102,ON,ドラマ,R1,日本テレビ,毎月曜日,21:00,21:54"}

    ''' <summary>
    ''' An install whose 005 Get_RD has fetched the stand-in's reservations, with 008's own settings
    ''' (start one minute earlier, end one minute later) and the guide of 2030/05/09.
    ''' </summary>
    Private Shared Function Install(rec As Harness.Recorder) As String
        ' Get_RD is configured and run before 008 so data\rec\Get_RD.dat already holds the
        ' recorder's list when RESERVE_RD_CHANGE starts.
        Dim root = Harness.NewInstall()
        Dim getRec = Path.Combine(root, "plugin", "get_rec")
        File.WriteAllText(Path.Combine(getRec, "Get_RD.config"), "<?xml version=""1.0""?><ClassConfig><RD_Model>1</RD_Model><RD_IP>127.0.0.1</RD_IP>" &
            "<RD_Port>" & rec.Port & "</RD_Port><RD_UserID /><RD_Password /><RD_Color>FF8000</RD_Color></ClassConfig>")
        For Each f In Directory.GetFiles(Path.Combine(getRec, "Ver2"))
            File.Copy(f, Path.Combine(getRec, "Get_RD" & Path.GetExtension(f)))
        Next
        ' 日本テレビ maps to NTV so reservation 102 can be converted as well.
        Harness.WriteData(Path.Combine(getRec, "Get_RD.ChannelConvert"), "ＮＨＫ総合=NHK1", "日本テレビ=NTV")
        ' The fetch runs with EpgNavi and the empty Wait script, leaving no form to handle.
        Harness.Run(Path.Combine(getRec, "Get_RD.exe"), "Part008ReserveRdChangeTests.Wait", "EpgNavi")
        ' Start one minute earlier and end one minute later; these two settings drive the
        ' TimeChange result.
        File.WriteAllText(Path.Combine(root, "plugin", "act_rec", "RESERVE_RD_CHANGE.config"), "<?xml version=""1.0""?><ClassConfig>" &
            "<StartTime1minus>true</StartTime1minus><EndTime1plus>true</EndTime1plus><Extend_Time>60</Extend_Time></ClassConfig>")
        ' The guide for 2030/05/09 lists 19:00 to 19:45 under the reservation's title, the
        ' candidate TimeChange should pick.
        Harness.WriteData(Path.Combine(root, "data", "epg", "300509_test.dat"),
            "1,ch1.dat,NHK1,2030,05,09,18:00,19:00,夕方ニュース,,,,,,,,,,,", "2,ch1.dat,NHK1,2030,05,09,19:00,19:45,ニュース７,,,,,,,,,,,")
        Return root
    End Function

    ''' <summary>Starts 008 as 001 starts it for reservation 101 (FormMain.MenuCommands.vb:206).</summary>
    Private Shared Function Change(root As String, script As String) As List(Of String)
        ' FILE, ID, DATE and CHANNEL together select reservation 101 in Get_RD.dat.
        Return Harness.Run(Path.Combine(root, "plugin", "act_rec", "RESERVE_RD_CHANGE.exe"), "Part008ReserveRdChangeTests." & script,
            "FILE=Get_RD.dat", "ID=101", "DATE=300509", "CHANNEL=NHK1")
    End Function

    Private Shared Function Text(f As Form, name As String) As String
        Return CType(Ui.Field(f, name), Control).Text
    End Function

    Public Shared Sub Shown(f As Form)
        ' Title, start-end, broadcast type and channel as they appear in the form's fields.
        Ui.Log("SHOWN " & Text(f, "txt_Title") & " " & Text(f, "txt_StartTime") & "-" & Text(f, "txt_EndTime") & " " & Text(f, "cmb_Broadcast") & " " & Text(f, "cmb_Channel_list"))
        f.Close()
    End Sub

    <Fact>
    Public Sub Load_ShowsTheReservationThat005Fetched()
        Using rec As New Harness.Recorder(Seed)
            Dim log = Change(Install(rec), "Shown")
            ' The form shows the stored 19:00-19:30 unchanged, with NHK1 shown as terrestrial
            ' ＮＨＫ総合.
            Assert.Contains("SHOWN ニュース７ 19:00-19:30 地上デジタル ＮＨＫ総合", log)
        End Using
    End Sub

    <Fact>
    Public Sub Load_ReservationNoLongerOnTheRecorder_SaysSoAndOpensNoForm()
        Using rec As New Harness.Recorder(Seed)
            Dim root = Install(rec)
            ' Get_RD.dat is overwritten with a reservation 9 that the recorder does not hold.
            Harness.WriteData(Path.Combine(root, "data", "rec", "Get_RD.dat"), "9,NHK1,2030,05,09,,,,,23:00,23:30,消えた予約,,,FF8000,R1,,,True,")
            Dim log = Harness.Run(Path.Combine(root, "plugin", "act_rec", "RESERVE_RD_CHANGE.exe"), "Part008ReserveRdChangeTests.Wait",
                "FILE=Get_RD.dat", "ID=9", "DATE=300509", "CHANNEL=NHK1")
            ' Two messages and exit code 0: the run ends without the form ever opening.
            Assert.Contains("MSG : 対象データがありませんでした", log)
            Assert.Contains("MSG エラー: 一致する予約がありませんでした", log)
            Assert.Contains("EXIT 0", log)
        End Using
    End Sub

    ''' <summary>Leaves the form to the program (a form left open would time the run out).</summary>
    Public Shared Sub Wait(f As Form)
    End Sub

    Public Shared Sub NewEnd(f As Form)
        Ui.SetText(f, "txt_EndTime", "19:50")
        ' Save is posted to run later, once the form is shown, with the new end time already in
        ' place.
        f.BeginInvoke(New MethodInvoker(Sub() Ui.Click(f, "btn_Save")))
    End Sub

    <Fact>
    Public Sub Change_EndTimeReachesTheRecorderAndAsksEpgNaviToFetchAgain()
        Using rec As New Harness.Recorder(Seed)
            Dim root = Install(rec)
            Dim log = Change(root, "NewEnd")
            Assert.Contains("MSG 登録結果: 正常に登録されました", log)
            ' The recorder now holds 19:50 as the end of reservation 101, with the weekday added
            ' to the date.
            Assert.Equal("101,ON,ニュース７,R1,ＮＨＫ総合,2030/05/09(木),19:00,19:50,", rec.Lines("list")(0))
            ' 001 runs the get_rec plug-in named in .reget when the Description holds these words.
            Dim exe = Path.Combine(root, "plugin", "act_rec", "RESERVE_RD_CHANGE.exe")
            ' The .reget file names the get_rec plug-in to rerun after a change.
            Assert.Equal("Get_RD", File.ReadAllText(Path.ChangeExtension(exe, "reget")))
            ' The exe's Comments version field must match the phrase pattern shown.
            Assert.Matches("予約.*インターフェース", FileVersionInfo.GetVersionInfo(exe).Comments)
        End Using
    End Sub

    Public Shared Sub Delete(f As Form)
        ' Delete is posted to run once the form is shown; the confirmation that follows is
        ' expected to be accepted.
        f.BeginInvoke(New MethodInvoker(Sub() Ui.Click(f, "btn_Del")))
    End Sub

    <Fact>
    Public Sub Delete_AfterConfirmationRemovesItFromTheRecorder()
        Using rec As New Harness.Recorder(Seed)
            Dim log = Change(Install(rec), "Delete")
            Assert.Contains("MSG 確認: 削除します。よろしいですか？", log)
            Assert.Contains("MSG 削除結果: 正しく削除できました", log)
            ' Only reservation 102 is left on the recorder.
            Assert.Equal({"102,ON,ドラマ,R1,日本テレビ,毎月曜日,21:00,21:54,"}, rec.Lines("list"))
        End Using
    End Sub

    ''' <summary>Takes the candidate the dialog selects (the guide's programme of the reservation's title).</summary>
    Public Shared Sub TimeChange(f As Form)
        ' The FormTimeChange dialog confirms its preselected candidate with OK.
        If f.GetType().Name = "FormTimeChange" Then
            Ui.Click(f, "btn_OK")
            Return
        End If
        f.BeginInvoke(New MethodInvoker(
            Sub()
                Ui.Click(f, "btn_TimeChange")
                ' Logs the times the candidate wrote into the form.
                Ui.Log("TIMES " & Text(f, "txt_StartTime") & "-" & Text(f, "txt_EndTime"))
                f.Close()
            End Sub))
    End Sub

    <Fact>
    Public Sub TimeChange_CandidateFillsStartAndEndWithTheOneMinuteSettings()
        Using rec As New Harness.Recorder(Seed)
            ' Candidate 19:00-19:45 from the guide, minus one minute at the start and plus one at
            ' the end, gives 18:59-19:46.
            Assert.Contains("TIMES 18:59-19:46", Change(Install(rec), "TimeChange"))
        End Using
    End Sub

    ''' <summary>Saves the genre as a preset; the next start applies it after a change and deletes it.</summary>
    Public Shared Sub Presets(f As Form)
        f.BeginInvoke(New MethodInvoker(
            Sub()
                Dim genre = CType(Ui.Field(f, "cmb_Genre"), ComboBox), setting = CType(Ui.Field(f, "cmb_Setting"), ComboBox)
                ' An empty cmb_Setting means no preset exists yet, so the first run creates one
                ' and the second run applies and deletes it.
                If setting.Items.Count = 0 Then
                    ' Genre index 5 is saved under the name ドラマ; the .back file later starts with
                    ' "ドラマ,5,".
                    genre.SelectedIndex = 5
                    setting.Text = "ドラマ"
                    Ui.Click(f, "btn_ConfigSetSave")
                Else
                    ' The genre is moved away from the preset first, so a correct APPLIED line
                    ' proves the preset put it back.
                    genre.SelectedIndex = 0
                    ' Going through -1 makes the move to 0 a real change, so SelectedIndexChanged
                    ' fires even if 0 was already selected.
                    setting.SelectedIndex = -1
                    setting.SelectedIndex = 0
                    Ui.Log("APPLIED " & genre.Text)
                    Ui.Click(f, "btn_ConfigSetDel")
                End If
                f.Close()
            End Sub))
    End Sub

    <Fact>
    Public Sub Presets_SaveApplyAndDelete()
        Using rec As New Harness.Recorder(Seed)
            Dim root = Install(rec)
            Assert.Contains("MSG 完了: 追加しました", Change(root, "Presets"))
            Dim log = Change(root, "Presets")
            Assert.Contains("APPLIED ____ ドラマ全般", log)
            Assert.Contains("MSG 完了: 削除しました", log)
            Dim dir = Path.Combine(root, "plugin", "act_rec")
            ' The .back file keeps the preset's name and genre index even though the preset was
            ' deleted.
            Assert.StartsWith("ドラマ,5,", File.ReadAllText(Path.Combine(dir, "RESERVE_RD_CHANGE.back"), Harness.Enc))
            ' After the delete the .setting file is empty.
            Assert.Equal("", File.ReadAllText(Path.Combine(dir, "RESERVE_RD_CHANGE.setting")))
        End Using
    End Sub

    ''' <summary>The settings dialog: clears "start one minute earlier", ticks "end one minute earlier" and saves.</summary>
    Public Shared Sub Settings(f As Form)
        ' In FormConfig the start tick is cleared, end-one-minute-earlier is ticked, and the
        ' dialog saves.
        If f.GetType().Name = "FormConfig" Then
            Dim save = Sub()
                           CType(Ui.Field(f, "chk_StartTime1minus"), CheckBox).Checked = False
                           CType(Ui.Field(f, "chk_EndTime1minus"), CheckBox).Checked = True
                           Ui.Click(f, "btn_Save")
                       End Sub
            ' From the form, the dialog's load stops at a message (Extend_Time is 0 in 005's settings): save once it is shown.
            If Application.OpenForms.Cast(Of Form).Any(Function(x) x.GetType().Name = "MessageBoxForm") Then AddHandler f.Shown, Sub() save() Else save()
            Return
        End If
        f.BeginInvoke(New MethodInvoker(
            Sub()
                ' From the change form btn_Config opens the settings dialog; once it returns, the
                ' change form is closed.
                Ui.Click(f, "btn_Config")
                f.Close()
            End Sub))
    End Sub

    <Fact>
    Public Sub Settings_FromTheFormKeepTheRecordersAddress()
        Using rec As New Harness.Recorder(Seed)
            Dim root = Install(rec)
            Dim log = Change(root, "Settings")
            Assert.Contains("MSG 保存完了: 正常に保存されました", log)
            Dim xml = File.ReadAllText(Path.Combine(root, "plugin", "act_rec", "RESERVE_RD_CHANGE.config"))
            ' Install gave the address only to Get_RD.config, yet 008's saved config now holds the
            ' same IP and port.
            Assert.Contains("<RD_IP>127.0.0.1</RD_IP>", xml)
            Assert.Contains("<RD_Port>" & rec.Port & "</RD_Port>", xml)
            Assert.Contains("<StartTime1minus>false</StartTime1minus>", xml)
            Assert.Contains("<EndTime1minus>true</EndTime1minus>", xml)
        End Using
    End Sub

    <Fact>
    Public Sub Settings_WithConfigSaveTheFile()
        Dim root = Harness.NewInstall()
        ' With config there is no change form, so the script only meets FormConfig and saves
        ' straight away.
        Dim log = Harness.Run(Path.Combine(root, "plugin", "act_rec", "RESERVE_RD_CHANGE.exe"), "Part008ReserveRdChangeTests.Settings", "config")
        Assert.Contains("MSG 保存完了: 正常に保存されました", log)
        Dim xml = File.ReadAllText(Path.Combine(root, "plugin", "act_rec", "RESERVE_RD_CHANGE.config"))
        Assert.Contains("<EndTime1minus>true</EndTime1minus>", xml)
        ' End one minute later is saved as false next to the ticked end-one-minute-earlier.
        Assert.Contains("<EndTime1plus>false</EndTime1plus>", xml)
    End Sub

    ''' <summary>Copies the plug-in as RD_CHANGE2 (btn_Copy is hidden on this dialog, so its handler is called).</summary>
    Public Shared Sub Copy(f As Form)
        ' In FormCopy the copy is named RD_CHANGE2 with its own menu text.
        If f.GetType().Name = "FormCopy" Then
            Ui.SetText(f, "txt_FileName", "RD_CHANGE2")
            Ui.SetText(f, "txt_menu", "予約変更２台目")
            Ui.Click(f, "btn_OK")
            Return
        End If
        f.BeginInvoke(New MethodInvoker(
            Sub()
                ' btn_Copy is hidden here, so its Click handler is called directly; Cancel then
                ' closes the dialog.
                Ui.Invoke(f, "btn_Copy_Click", f, EventArgs.Empty)
                Ui.Click(f, "btn_Cancel")
            End Sub))
    End Sub

    <Fact>
    Public Sub Copy_DuplicatesThePluginWithItsMenu()
        Dim root = Harness.NewInstall()
        Dim dir = Path.Combine(root, "plugin", "act_rec")
        Dim log = Harness.Run(Path.Combine(dir, "RESERVE_RD_CHANGE.exe"), "Part008ReserveRdChangeTests.Copy", "config")
        Assert.Contains(log, Function(l) l.StartsWith("MSG 完了: 作成されました。"))
        Assert.True(File.Exists(Path.Combine(dir, "RD_CHANGE2.exe")))
        ' The first line of the new .menu file is the menu text typed in the copy dialog.
        Assert.Equal("予約変更２台目", File.ReadAllLines(Path.Combine(dir, "RD_CHANGE2.menu"), Harness.Enc)(0))
    End Sub
End Class
