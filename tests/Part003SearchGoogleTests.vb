''' <summary>003 search_google: the act_epg plug-in that searches the web for a programme's title.</summary>
Public Class Part003SearchGoogleTests
    <Fact>
    Public Sub Search_OpensTheSearchForTheProgrammesTitle()
        Dim root = Harness.NewInstall()
        Harness.WriteData(Path.Combine(root, "data", "epg", "261215_test.dat"),
            "7,ch1.dat,NHK1,2026,12,15,21:00,21:54,ニュース７,,,ニュース,,,,,,,,",
            "8,ch1.dat,NHK1,2026,12,15,22:00,22:45,クローズアップ & B #1+2,,,報道,,,,,,,,")
        ' Mono's shell cannot open a URL here; the trace shows the call and its argument.
        Dim log = Harness.RunWith(Path.Combine(root, "plugin", "act_epg", "search_google.exe"), "Ui.CloseWindow",
            "--trace=M:System.Diagnostics.Process:Start", "FILE=261215_test.dat", "ID=8")
        Assert.Contains(log, Function(l) l.Contains("Process:Start (string,string)") AndAlso
            l.Contains("http://www.google.com/search?&hl=ja&q=" & Uri.EscapeUriString("クローズアップ") & "%20%26%20B%20%231%2B2]"))
    End Sub

    <Fact>
    Public Sub Arguments_ConfigHasNoSettingsAndNoneStops()
        Dim root = Harness.NewInstall()
        Dim exe = Path.Combine(root, "plugin", "act_epg", "search_google.exe")
        Assert.Contains("MSG 確認: この機能に設定はありません", Harness.Run(exe, "Ui.CloseWindow", "config"))
        Assert.Contains("MSG 取得エラー: 引数がないため処理を中断します", Harness.Run(exe, "Ui.CloseWindow"))
        Assert.Contains("MSG 取得エラー: データがありません", Harness.Run(exe, "Ui.CloseWindow", "FILE=none.dat", "ID=1"))
    End Sub
End Class
