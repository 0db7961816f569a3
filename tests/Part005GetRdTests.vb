''' <summary>005 Get_RD: the get_rec plug-in that reads the recorder's reservations into data\rec\Get_RD.dat.</summary>
Public Class Part005GetRdTests
    ''' <summary>
    ''' One dated reservation that is ON and one weekly reservation that is OFF, so the fetch test
    ''' covers both date forms and both states.
    ''' </summary>
    Private Shared ReadOnly Seed As String() = {"101,ON,ニュース,R1,ＮＨＫ総合,2030/05/09,21:00,21:54", "102,OFF,ドラマ,R2,ＢＳ１,毎月曜日,22:00,22:54"}

    Private Shared Function Install(ByRef exe As String) As String
        Dim root = Harness.NewInstall()
        ' Two channels whose service names match the ChannelConvert pairs written in Configure.
        Harness.WriteData(Path.Combine(root, "user_channel.dat"), "0,area1.dat,A01,ch1.dat,NHK1,011,ＮＨＫ総合,1,http://localhost/",
            "1,area1.dat,A01,ch2.dat,BS1,101,ＢＳ１,2,http://localhost/")
        ' The exe path goes back through the ByRef parameter; the install root is the return
        ' value.
        exe = Path.Combine(root, "plugin", "get_rec", "Get_RD.exe")
        Return root
    End Function

    ''' <summary>Settings as the dialog saves them, and the model definition as btn_Def copies it.</summary>
    Private Shared Sub Configure(exe As String, port As Integer)
        Dim dir = Path.GetDirectoryName(exe)
        File.WriteAllText(Path.Combine(dir, "Get_RD.config"), "<?xml version=""1.0""?><ClassConfig><RD_Model>1</RD_Model><RD_IP>127.0.0.1</RD_IP>" &
            "<RD_Port>" & port & "</RD_Port><RD_UserID /><RD_Password /><RD_Color>FF8000</RD_Color></ClassConfig>")
        ' Every file in Ver2 is copied to Get_RD with the same extension, which is what btn_Def
        ' does in the dialog.
        For Each f In Directory.GetFiles(Path.Combine(dir, "Ver2"))
            File.Copy(f, Path.Combine(dir, "Get_RD" & Path.GetExtension(f)))
        Next
        ' Maps the recorder's channel names to the codes used in user_channel.dat.
        Harness.WriteData(Path.Combine(dir, "Get_RD.ChannelConvert"), "ＮＨＫ総合=NHK1", "ＢＳ１=BS1")
    End Sub

    <Fact>
    Public Sub Fetch_WritesTheRecordersReservationsForEpgNavi()
        Dim exe = ""
        Dim root = Install(exe)
        Using rec As New Harness.Recorder(Seed)
            Configure(exe, rec.Port)
            Dim log = Harness.Run(exe, "Ui.CloseWindow", "EpgNavi")
            Assert.Equal({"101,NHK1,2030,05,09,,,,,21:00,21:54,ニュース,,,FF8000,R1,,,True,", "102,BS1,,,,,,,月,22:00,22:54,ドラマ,,,FF8000,R2,,,False,"},
                File.ReadAllLines(Path.Combine(root, "data", "rec", "Get_RD.dat"), Harness.Enc))
            ' With EpgNavi as the argument the fetch must run without any message or form.
            Assert.DoesNotContain(log, Function(l) l.StartsWith("MSG") OrElse l.StartsWith("FORM"))
        End Using
    End Sub

    <Fact>
    Public Sub Fetch_RecorderUnreachable_SaysSoAndKeepsThePreviousList()
        Dim exe = ""
        Dim root = Install(exe)
        Dim port As Integer
        ' The recorder is disposed straight away, so its port is one where nothing is expected to
        ' answer any more.
        Using rec As New Harness.Recorder()
            port = rec.Port
        End Using
        Configure(exe, port)
        Dim dat = Path.Combine(root, "data", "rec", "Get_RD.dat")
        ' A previous list is put in place so the test can show a failed fetch leaves it untouched.
        Harness.WriteData(dat, "1,NHK1,2030,05,09,,,,,21:00,21:54,前の予約,,,FF8000,R1,,,True,")
        Dim log = Harness.Run(exe, "Ui.CloseWindow", "EpgNavi")
        Assert.Contains("MSG エラー: RDに到達できませんでした。ネットワーク、設定など確認してください", log)
        Assert.Equal({"1,NHK1,2030,05,09,,,,,21:00,21:54,前の予約,,,FF8000,R1,,,True,"}, File.ReadAllLines(dat, Harness.Enc))
    End Sub

    ''' <summary>Copies the model definition, points the settings at the stand-in, maps the channels, runs the test fetch and saves.</summary>
    Public Shared Sub SaveSettings(f As Form)
        ' This script runs for every form, including the FormDef dialog that btn_Def opens; there
        ' it only confirms with OK.
        If f.GetType().Name = "FormDef" Then
            Ui.Click(f, "btn_OK")
            Return
        End If
        ' Later, so that the driver sees the dialogs that the buttons open.
        f.BeginInvoke(New MethodInvoker(
            Sub()
                ' btn_Def comes first so the model definition is in place before the address and
                ' channel map are set.
                Ui.Click(f, "btn_Def")
                Ui.SetText(f, "txt_IP", "127.0.0.1")
                ' The script runs inside the plug-in's process, so it gets the recorder's port
                ' from the RD_PORT variable the test sets.
                CType(Ui.Field(f, "nud_Port"), NumericUpDown).Value = CInt(Environment.GetEnvironmentVariable("RD_PORT"))
                Dim grid = CType(Ui.Field(f, "dgv_ChannelMap"), DataGridView)
                ' The saved ChannelConvert pairs row 0 with NHK1 and row 1 with BS1, as the test's
                ' assertion shows.
                grid.Rows(0).Cells(2).Value = "ＮＨＫ総合"
                grid.Rows(1).Cells(2).Value = "ＢＳ１"
                ' The test fetch runs before OK, which is why Get_RD.dat holds the two seeded
                ' reservations afterwards.
                Ui.Click(f, "btn_GetData")
                Ui.Click(f, "btn_OK")
            End Sub))
    End Sub

    Public Shared Sub ShowSettings(f As Form)
        Dim grid = CType(Ui.Field(f, "dgv_ChannelMap"), DataGridView)
        ' Logs address and port, the model label, and the recorder names in both map rows, all
        ' read back from the reopened dialog.
        Ui.Log("SETTINGS " & CType(Ui.Field(f, "txt_IP"), TextBox).Text & ":" & CType(Ui.Field(f, "nud_Port"), NumericUpDown).Value & " " &
            CType(Ui.Field(f, "lbl_NetdenaviVersion"), Label).Text & " " & CStr(grid.Rows(0).Cells(2).Value) & " " & CStr(grid.Rows(1).Cells(2).Value))
        f.Close()
    End Sub

    <Fact>
    Public Sub Settings_CopyModelMapChannelsTestFetchSaveAndReload()
        Dim exe = ""
        Dim root = Install(exe)
        Using rec As New Harness.Recorder(Seed)
            Environment.SetEnvironmentVariable("RD_PORT", CStr(rec.Port))
            Dim log = Harness.Run(exe, "Part005GetRdTests.SaveSettings", "config")
            ' Three messages in one run: the model copy, the test fetch and the save.
            Assert.Contains("MSG 完了: コピーしました。", log)
            Assert.Contains("MSG 完了: 完了しました", log)
            Assert.Contains("MSG 保存完了: 正常に保存されました", log)
            Assert.Equal(2, File.ReadAllLines(Path.Combine(root, "data", "rec", "Get_RD.dat"), Harness.Enc).Length)
            Assert.Equal({"ＮＨＫ総合=NHK1", "ＢＳ１=BS1"}, File.ReadAllLines(Path.ChangeExtension(exe, "ChannelConvert"), Harness.Enc))
            log = Harness.Run(exe, "Part005GetRdTests.ShowSettings", "config")
            ' The label reads Ver.2系 only because btn_Def copied the Ver2 definition in the first
            ' run.
            Assert.Contains("SETTINGS 127.0.0.1:" & rec.Port & " Ver.2系 ＮＨＫ総合 ＢＳ１", log)
        End Using
    End Sub

    ''' <summary>Duplicates the plug-in as Get_RD2, checks a host name and rejects a bad colour.</summary>
    Public Shared Sub CopyCheckHostAndColour(f As Form)
        ' In the FormCopy dialog opened by btn_Copy the copy is named Get_RD2 with its own menu
        ' text.
        If f.GetType().Name = "FormCopy" Then
            Ui.SetText(f, "txt_FileName", "Get_RD2")
            Ui.SetText(f, "txt_menu", "ＲＤ２台目")
            Ui.Click(f, "btn_OK")
            Return
        End If
        f.BeginInvoke(New MethodInvoker(
            Sub()
                Ui.Click(f, "btn_Copy")
                ' The host is given by name and the lbl_CheckHost result is expected to show the
                ' resolved 127.0.0.1.
                Ui.SetText(f, "txt_IP", "localhost")
                Ui.Click(f, "btn_CheckHost")
                ' G is not a hex digit, so validation is expected to raise the colour message and
                ' put FF0000 back into the text box.
                Ui.SetText(f, "txt_Color", "12345G")
                Ui.Invoke(f, "txt_Color_Validated", f, EventArgs.Empty)
                Ui.Log("HOST " & CType(Ui.Field(f, "lbl_CheckHost"), Label).Text & " COLOUR " & CType(Ui.Field(f, "txt_Color"), TextBox).Text)
                f.Close()
            End Sub))
    End Sub

    <Fact>
    Public Sub Dialog_DuplicatesThePluginChecksTheHostAndRejectsABadColour()
        Dim exe = ""
        Dim root = Install(exe)
        Dim log = Harness.Run(exe, "Part005GetRdTests.CopyCheckHostAndColour", "config")
        ' StartsWith because the message text continues past this prefix.
        Assert.Contains(log, Function(l) l.StartsWith("MSG 完了: 作成されました。"))
        Assert.True(File.Exists(Path.Combine(root, "plugin", "get_rec", "Get_RD2.exe")))
        Assert.Equal("ＲＤ２台目", File.ReadAllLines(Path.Combine(root, "plugin", "get_rec", "Get_RD2.menu"), Harness.Enc)(0))
        ' The copy's config must match the original's byte for byte as text.
        Assert.Equal(File.ReadAllText(Path.Combine(root, "plugin", "get_rec", "Get_RD.config")), File.ReadAllText(Path.Combine(root, "plugin", "get_rec", "Get_RD2.config")))
        Assert.Contains("MSG エラー: 色指定が正しくありません", log)
        Assert.Contains("HOST 127.0.0.1 COLOUR FF0000", log)
    End Sub
End Class
