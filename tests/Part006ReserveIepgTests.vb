''' <summary>006 RESERVE_IEPG: writes a programme as an iEPG file and hands it to a program.</summary>
Public Class Part006ReserveIepgTests
    Private Shared Function Setting(name As String) As String
        ' Values come from IEPG_ variables that Install sets in the test process, which the script
        ' reads when it runs inside the plug-in.
        Return Environment.GetEnvironmentVariable("IEPG_" & name)
    End Function

    ''' <summary>Fills the settings dialog from the IEPG_* variables the test sets, and saves.</summary>
    Public Shared Sub SaveSettings(f As Form)
        Ui.SetText(f, "txt_FileSaveDir", Setting("DIR"))
        ' The extension is written without a dot; the file the test expects ends in .tvpid.
        Ui.SetText(f, "txt_FileExtention", "tvpid")
        CType(Ui.Field(f, "chk_Run"), CheckBox).Checked = True
        CType(Ui.Field(f, "rbo_ProgramPath"), RadioButton).Checked = True
        Ui.SetText(f, "txt_ProgramPath", Setting("PROGRAM"))
        CType(Ui.Field(f, "chk_FileDelete"), CheckBox).Checked = True
        ' Adding a minute to the end time is what turns 25:40 into 01:41 in the expected file.
        CType(Ui.Field(f, "chk_EndTime1plus"), CheckBox).Checked = True
        Ui.Click(f, "btn_Save")
    End Sub

    Private Shared Function Install(ByRef outDir As String, ByRef program As String) As String
        Dim root = Harness.NewInstall()
        ' Mono splits a program's arguments as a shell does, so an unquoted "\" would be lost: the code
        ' quotes the file's path when it holds a space.
        outDir = Path.Combine(root, "iepg files")
        Directory.CreateDirectory(outDir)
        program = Path.Combine(root, "receiver.sh")
        ' The receiver turns backslashes in its first argument into slashes and copies that file
        ' to received.txt, so the test can read what the program got even after the plug-in
        ' deletes it.
        File.WriteAllText(program, "#!/bin/sh" & vbLf & "cp ""$(printf %s ""$1"" | tr '\\' /)"" " & Path.Combine(root, "received.txt") & vbLf)
        ' WaitForExit makes sure the script is executable before any test starts the plug-in.
        Process.Start("chmod", "+x " & program).WaitForExit()
        Environment.SetEnvironmentVariable("IEPG_DIR", outDir)
        Environment.SetEnvironmentVariable("IEPG_PROGRAM", program)
        Harness.WriteData(Path.Combine(root, "user_channel.dat"), "0,area1.dat,A01,ch1.dat,NHK1,011,ＮＨＫ総合,1,http://localhost/")
        ' The programme is listed past midnight, 25:10 to 25:40 on 2026-12-15, with subtitle and
        ' detail text.
        Harness.WriteData(Path.Combine(root, "data", "epg", "261215_test.dat"),
            "8,ch1.dat,NHK1,2026,12,15,25:10,25:40,深夜の番組名がとても長いタイトル,副題,詳細,報道,,,,,,,,")
        Return root
    End Function

    <Fact>
    Public Sub Settings_SaveAndReload()
        Dim outDir = "", program = ""
        Dim root = Install(outDir, program)
        Dim exe = Path.Combine(root, "plugin", "act_epg", "RESERVE_IEPG.exe")
        Dim log = Harness.Run(exe, "Part006ReserveIepgTests.SaveSettings", "config")
        Assert.Contains("MSG 保存完了: 正常に保存されました", log)
        Dim xml = File.ReadAllText(Path.Combine(root, "plugin", "act_epg", "RESERVE_IEPG.config"))
        ' The saved directory gains a trailing backslash.
        Assert.Contains("<FileSave_Dir>" & outDir & "\</FileSave_Dir>", xml)
        Assert.Contains("<Run_Program_Path>" & program & "</Run_Program_Path>", xml)
        Assert.Contains("<EndTime1plus>true</EndTime1plus>", xml)
    End Sub

    <Fact>
    Public Sub Reserve_FirstRunAsksForSettingsThenWritesAndRunsTheIepgFile()
        Dim outDir = "", program = ""
        Dim root = Install(outDir, program)
        ' FILE and ID with no config yet: the plug-in first asks for settings, this script fills
        ' and saves the settings dialog, and the reservation then proceeds.
        Dim log = Harness.Run(Path.Combine(root, "plugin", "act_epg", "RESERVE_IEPG.exe"), "Part006ReserveIepgTests.SaveSettings", "FILE=261215_test.dat", "ID=8")
        Assert.Contains("MSG 設定が見つかりませんでした: 最初に設定を行ってください。", log)
        ' The file name is the date plus the title cut to its first ten characters, "深夜の番組名がとても".
        Dim written = Path.Combine(outDir, "20261215_深夜の番組名がとても.tvpid")
        ' 25:10 becomes 01:10, and 25:40 plus one minute becomes 01:41; subtitle and detail follow
        ' a blank line after the title.
        Dim expected = "Content-type: application/x-tv-program-info; charset=shift_jis" & vbCrLf & "version: 1" & vbCrLf &
            "station: ＮＨＫ総合" & vbCrLf & "year: 2026" & vbCrLf & "month: 12" & vbCrLf & "date: 15" & vbCrLf &
            "start: 01:10" & vbCrLf & "end: 01:41" & vbCrLf & "program-title: 深夜の番組名がとても長いタイトル" & vbCrLf & vbCrLf & "副題" & vbCrLf & "詳細" & vbCrLf
        Assert.Equal(expected, File.ReadAllText(Path.Combine(root, "received.txt"), Harness.Enc))
        ' The file is deleted once the program has ended.
        Assert.False(File.Exists(written), String.Join(vbLf, log))
    End Sub
End Class
