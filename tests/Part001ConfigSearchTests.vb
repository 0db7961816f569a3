''' <summary>
''' 001: the settings window (FormConfig, menu 設定 or first start) and the search window (FormSearch,
''' the 一覧検索 button), opened from the guide as a user opens them.
''' </summary>
Public Class Part001ConfigSearchTests
    ''' <summary>The broadcast day shown first (05:00 to 04:59).</summary>
    Private Shared ReadOnly Day As Date = If(Now.Hour < 5, Today.AddDays(-1), Today)

    ''' <summary>Two channels, three programmes, one reservation, one chase entry, one favourite.</summary>
    Private Shared Function Install(Optional config As String = "") As String
        Dim root = Harness.NewInstall()
        ' Passing Nothing writes no config.xml at all, which the first-start test relies on; the
        ' default empty string still writes an empty ClassConfig, and RunPlugins passes element
        ' fragments such as <cmb_ProgramClick>Fake</cmb_ProgramClick> that go inside it.
        If config IsNot Nothing Then File.WriteAllText(Path.Combine(root, "config.xml"), "<?xml version=""1.0""?><ClassConfig>" & config & "</ClassConfig>")
        ' The fifth field of each channel line (NHK1, TV4) is the channel ID that the guide and
        ' reservation lines below refer to, and the seventh is the name the windows show.
        Harness.WriteData(Path.Combine(root, "user_channel.dat"),
            "0,area_rdstyle.dat,13,channel_rdstyle.dat,NHK1,011,ＮＨＫ総合,1,",
            "1,area_rdstyle.dat,13,channel_rdstyle.dat,TV4,041,テレビ４,4,")
        ' yyyy,MM,dd fills three comma-separated fields of each programme and reservation line
        ' with the shown broadcast day.
        Dim ymd = Day.ToString("yyyy,MM,dd")
        ' The file name starts with Day as yyMMdd, which the plug-in arguments in RunPlugins
        ' expect as FILE=yyMMdd_test.dat. A keyword ドラマ matches 大河ドラマ through its genre and 映画劇場
        ' through its description 名作ドラマの映画版, but not ニュース７, giving the 2件 the Search test expects;
        ' only ニュース７ carries 新.
        Harness.WriteData(Path.Combine(root, "data", "epg", Day.ToString("yyMMdd") & "_test.dat"),
            "1,channel_rdstyle.dat,NHK1," & ymd & ",19:00,19:30,ニュース７,,今日の出来事,ニュース・報道,定時・総合,,新,,,,,",
            "2,channel_rdstyle.dat,NHK1," & ymd & ",20:00,20:45,大河ドラマ,第１話,城の物語,ドラマ,国内ドラマ,,,,,,,",
            "3,channel_rdstyle.dat,TV4," & ymd & ",21:00,22:54,映画劇場,,名作ドラマの映画版,映画,洋画,,再,,,,,")
        ' Reservation 101 has the same channel, day and times as programme 1, which is why the
        ' reserved search finds only ニュース７.
        Harness.WriteData(Path.Combine(root, "data", "rec", "Get_RD.dat"), "101,NHK1," & ymd & ",,,,,19:00,19:30,ニュース７,,,FF8000,R1,,,True,")
        ' A chase entry is a channel ID and a title; this one is listed first in lst_Chase once
        ' the Chase script adds another.
        Harness.WriteData(Path.Combine(root, "program_chase.txt"), "TV4,映画劇場")
        ' The one favourite keyword ドラマ gives the favourites search the same two hits as the
        ' keyword search.
        Harness.WriteData(Path.Combine(root, "keyword_favorite.txt"), "ドラマ")
        Return root
    End Function

    ''' <summary>A plug-in plugin\KIND\Fake.exe (a script) that appends its path and arguments to args.txt.</summary>
    Private Shared Function FakePlugin(root As String, kind As String) As String
        ' The program lists a plug-in by its file name without .exe, so this one is shown as Fake
        ' in every plug-in list.
        Dim exe = Path.Combine(root, "plugin", kind, "Fake.exe")
        Directory.CreateDirectory(Path.GetDirectoryName(exe))
        ' The .exe is a shell script: each start appends one line, its own path and then its
        ' arguments, so args.txt gets one line per run that assertions compare with the returned
        ' path.
        File.WriteAllText(exe, "#!/bin/sh" & vbLf & "echo ""$0"" ""$@"" >> " & Path.Combine(root, "args.txt") & vbLf)
        ' WaitForExit makes sure the execute bit is set before the program tries to start the
        ' script.
        Process.Start("chmod", "+x " & exe).WaitForExit()
        Return exe
    End Function

    ''' <summary>
    ''' Each script below is a public Shared Sub of this class taking a Form; it is written to be
    ''' called with each form the program opens and branches on that form's type name. The returned
    ''' list is the log the assertions search.
    ''' </summary>
    Private Shared Function Run(root As String, script As String) As List(Of String)
        Return Harness.Run(Path.Combine(root, "EpgNavi.exe"), "Part001ConfigSearchTests." & script)
    End Function

    ''' <summary>
    ''' Harness.Enc is the encoding the data files are written in, so Japanese text compares equal.
    ''' </summary>
    Private Shared Function Read(root As String, file As String) As String()
        Return IO.File.ReadAllLines(Path.Combine(root, file), Harness.Enc)
    End Function

    ''' <summary>
    ''' Works for a ListBox (CheckedListBox included) or a ComboBox; GetItemText gives the text the
    ''' user sees, logged as name: a|b|c. Any other control fails the cast.
    ''' </summary>
    Private Shared Function Items(f As Form, name As String) As String
        Dim c = CType(Ui.Field(f, name), ListControl)
        Dim list As Collections.IList = If(TypeOf c Is ListBox, CType(CType(c, ListBox).Items, Collections.IList), CType(c, ComboBox).Items)
        Return name & ": " & String.Join("|", list.Cast(Of Object).Select(Function(o) c.GetItemText(o)))
    End Function

    Private Shared Function Check(f As Form, name As String) As CheckBox
        Return CType(Ui.Field(f, name), CheckBox)
    End Function

    Private Shared Function Grid(f As Form, name As String) As DataGridView
        Return CType(Ui.Field(f, name), DataGridView)
    End Function

    Private Shared Sub SelectRow(dgr As DataGridView, row As Integer)
        ' DataGridView refuses a hidden cell as CurrentCell, so the row's first visible cell is
        ' used; making it current moves the row as a click would.
        dgr.CurrentCell = dgr.Rows(row).Cells.Cast(Of DataGridViewCell).First(Function(c) c.Visible)
    End Sub

    ''' <summary>Brings the tab forward: the buttons on a hidden tab don't click.</summary>
    Private Shared Sub ShowTab(f As Form, tab As String)
        Dim page = CType(Ui.Field(f, tab), TabPage)
        ' The TabControl is taken from the page's Parent, so the tab control's own field name is
        ' not needed.
        CType(page.Parent, TabControl).SelectedTab = page
    End Sub

    ''' <summary>The guide opens the settings from its menu (a dialog) and closes after them.</summary>
    Private Shared Function ConfigFromMenu(f As Form) As Boolean
        ' True only for the guide; every script using this returns at once on True, so only the
        ' other forms reach the script's own steps. The settings run as a dialog inside the Click,
        ' so the guide is closed only after they end.
        If f.GetType().Name <> "FormMain" Then Return False
        Ui.Click(f, "mnu_Config")
        f.Close()
        Return True
    End Function

    ''' <summary>The guide opens 一覧検索 with its button; the search window's script closes both.</summary>
    Private Shared Function SearchFromGuide(f As Form) As Boolean
        ' Unlike ConfigFromMenu the guide stays open: the search window's script ends with
        ' CloseAll.
        If f.GetType().Name <> "FormMain" Then Return False
        Ui.Click(f, "btn_SearchList")
        Return True
    End Function

    Private Shared Sub CloseAll(f As Form)
        f.Close()
        ' The guide is found by name among the open forms, so it must still be open when the
        ' search window closes.
        Application.OpenForms("FormMain").Close()
    End Sub

    Public Shared Sub EditChannels(f As Form)
        If ConfigFromMenu(f) Then Return
        If f.GetType().Name = "FormChannelEdit" Then
            Ui.SetText(f, "txt_ChannelName", "Ｅテレ")
            Ui.Click(f, "btn_Ok")
            Return
        End If
        ' The area combo shows the area file without its .dat, as the test expects area_rdstyle.
        Ui.Log(Items(f, "cmb_AreaFile"))
        ' Selecting the first area fills dgr_ChannelMaster, logged as ＮＨＫ総合|ＮＨＫ教育|テレビ４.
        CType(Ui.Field(f, "lib_AreaMaster"), ListBox).SelectedIndex = 0
        Dim master = Grid(f, "dgr_ChannelMaster")
        Ui.Log("MASTER " & String.Join("|", master.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("CHANNEL_NAME").Value)))
        ' Only the second master row, ＮＨＫ教育, stays selected for the add.
        master.ClearSelection()
        master.Rows(1).Selected = True
        Ui.Click(f, "btn_ChannelAdd")
        Dim list = CType(Ui.Field(f, "lib_UserChannel"), ListBox)
        ' The user list is ＮＨＫ総合|テレビ４ plus the added ＮＨＫ教育 after them, so index 1 deletes テレビ４;
        ' index 1 is then ＮＨＫ教育, and moving it up gives ＮＨＫ教育|ＮＨＫ総合.
        list.SelectedIndex = 1
        Ui.Click(f, "btn_ChannelDel")
        list.SelectedIndex = 1
        Ui.Click(f, "btn_ChannelUp")
        Ui.Log(Items(f, "lib_UserChannel"))
        ' The edit opens FormChannelEdit for the selected ＮＨＫ教育, which the FormChannelEdit branch
        ' above renames Ｅテレ.
        Ui.Click(f, "btn_ChannelEdit")
        ' OK writes user_channel.dat in the list's order and shows the 設定保存 message the test
        ' expects.
        Ui.Click(f, "btn_OK")
    End Sub

    <Fact>
    Public Sub Channels_PickedFromTheAreaAddedRemovedMovedEditedAndWrittenOnOk()
        Dim root = Install()
        Dim log = Run(root, "EditChannels")
        ' The assertion checks display text only; the saved file still names area_rdstyle.dat.
        Assert.Contains("cmb_AreaFile: area_rdstyle", log)
        Assert.Contains("MASTER ＮＨＫ総合|ＮＨＫ教育|テレビ４", log)
        Assert.Contains("lib_UserChannel: ＮＨＫ教育|ＮＨＫ総合", log)
        ' The edit keeps the codes of the channel selected, not of the file's first line.
        Assert.Equal({"0,area_rdstyle.dat,13,channel_rdstyle.dat,NHK2,021,Ｅテレ,2,", "1,area_rdstyle.dat,13,channel_rdstyle.dat,NHK1,011,ＮＨＫ総合,1,"}, Read(root, "user_channel.dat"))
        Assert.Contains("MSG 設定保存: 正常に保存しました。", log)
    End Sub

    Public Shared Sub ChoosePlugins(f As Form)
        If ConfigFromMenu(f) Then Return
        ShowTab(f, "tab_Plugin")
        ' Logged in this order, the four lines are compared in order by the test.
        For Each kind In {"clb_GetEpg", "clb_ActEpg", "clb_GetRec", "clb_ActRec"}
            Ui.Log(Items(f, kind))
        Next
        ' Selecting a plug-in fills txt_GetEpg with its description.
        CType(Ui.Field(f, "clb_GetEpg"), ListBox).SelectedIndex = 0
        Ui.Log("DESCRIPTION " & CType(Ui.Field(f, "txt_GetEpg"), TextBox).Text)
        ' Index 1 is RESERVE_IEPG; moving it up is what saves the order
        ' RESERVE_IEPG.exe,search_google.exe.
        CType(Ui.Field(f, "clb_ActEpg"), ListBox).SelectedIndex = 1
        ' A plug-in removed while the dialog is open stays in the list that the move rebuilds.
        File.Delete(Ui.Field(f, "Path_Plugin_ActEpg") & "search_google.exe")
        Ui.Click(f, "btn_ActEpgUp")
        Dim actRec = CType(Ui.Field(f, "clb_ActRec"), CheckedListBox)
        ' Checking Fake is what puts it into Plugin_ActRec on OK; the unchecked Fake in get_rec
        ' leaves Plugin_GetRec empty.
        actRec.SetItemChecked(0, True)
        actRec.SelectedIndex = 0
        ' 設定 starts the selected act_rec plug-in, whose script records the config argument in
        ' args.txt.
        Ui.Click(f, "btn_ActRecConfig")
        Ui.Click(f, "btn_OK")
    End Sub

    <Fact>
    Public Sub Plugins_OfTheFourKindsListedDescribedOrderedConfiguredAndSaved()
        Dim root = Install()
        ' Only these plug-ins, whose order the lists then show.
        For Each exe In Directory.GetFiles(Path.Combine(root, "plugin"), "*.exe", SearchOption.AllDirectories)
            ' Only three bundled plug-ins are kept by file name, so each list's contents and order
            ' are known; the Fake scripts are added after.
            If Not {"Get_RdStyle.exe", "search_google.exe", "RESERVE_IEPG.exe"}.Contains(Path.GetFileName(exe)) Then File.Delete(exe)
        Next
        FakePlugin(root, "get_rec")
        Dim actRec = FakePlugin(root, "act_rec")
        Dim log = Run(root, "ChoosePlugins")
        ' Only the log lines starting clb_ are compared, in their logged order.
        Assert.Equal({"clb_GetEpg: Get_RdStyle", "clb_ActEpg: search_google|RESERVE_IEPG", "clb_GetRec: Fake", "clb_ActRec: Fake"}, log.Where(Function(l) l.StartsWith("clb_")))
        Assert.Contains("DESCRIPTION 番組表取得プラグイン(代用品)：同梱の週間番組表 Get_RdStyle.txt から番組データを作成します。", log)
        Dim xml = File.ReadAllText(Path.Combine(root, "config.xml"))
        Assert.Contains("<Plugin_ActEpg>RESERVE_IEPG.exe,search_google.exe</Plugin_ActEpg>", xml)
        Assert.Contains("<Plugin_ActRec>Fake.exe</Plugin_ActRec>", xml)
        Assert.Contains("<Plugin_GetEpg>Get_RdStyle.exe</Plugin_GetEpg>", xml)
        Assert.Contains("<Plugin_GetRec />", xml)
        ' 設定 starts the plug-in with "config" for its own settings.
        Assert.Equal({actRec & " config"}, Read(root, "args.txt"))
    End Sub

    Public Shared Sub SetOptions(f As Form)
        If ConfigFromMenu(f) Then Return
        ' Any form other than the guide and the settings is taken to be the colour dialog that a
        ' colour button opens.
        If f.GetType().Name <> "FormConfig" Then
            ' The colour dialog: its colour is the tray colour the genre buttons start from.
            Ui.All(f).OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
            Return
        End If
        For Each box In {"chk_ChannelLabel", "chk_Scroll", "chk_TaskBar", "chk_TaskTray"}
            Check(f, box).Checked = False
        Next
        ' Unchecking chk_ChannelLabel and chk_Scroll disables the boxes that depend on them;
        ' though chk_TaskTray was set False after chk_TaskBar, the test expects TRAY True and true
        ' saved, so the form keeps one of the two on.
        Ui.Log("ENABLED " & Check(f, "chk_ChannelLabelBR").Enabled & " " & Check(f, "chk_ScrollInertia").Enabled & " TRAY " & Check(f, "chk_TaskTray").Checked)
        ' The font at index 1 depends on the machine, so its text is logged and the test compares
        ' the saved fnt_Title with that line.
        CType(Ui.Field(f, "fnt_Title"), ComboBox).SelectedIndex = 1
        Ui.Log("FONT " & CType(Ui.Field(f, "fnt_Title"), ComboBox).Text)
        CType(Ui.Field(f, "nud_Title"), NumericUpDown).Value = 12
        ' Ui.Field is used late-bound here; the colour 12,34,56 is expected in config.xml as
        ' 123456.
        Ui.Field(f, "cbtn_Title").SelectedColor = Drawing.Color.FromArgb(&H12, &H34, &H56)
        Ui.SetText(f, "txt_TaskTrayBackColor", "ABCDEF")
        ' Setting text raises no Validated, so the handler is invoked directly to make the form
        ' take ABCDEF as the tray colour.
        Ui.Invoke(f, "txt_TaskTrayBackColor_Validated", f, EventArgs.Empty)
        ' The test expects index 2 to be saved as cmb_GetEpgDays 3.
        CType(Ui.Field(f, "cmb_GetEpgDays"), ComboBox).SelectedIndex = 2

        ShowTab(f, "tab_Genre")
        Dim main = Grid(f, "dgv_GenreColor"), subs = Grid(f, "dgv_GenreColorSub")
        ' Finds a main genre's row index by its GENRE_MAIN text, so the test does not depend on
        ' the grid's order.
        Dim genre = Function(name As String) main.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("GENRE_MAIN").Value = name).Index
        SelectRow(main, genre("音楽"))
        ' No sub-genre is selected: the sub colour button changes nothing.
        Ui.Click(f, "btn_GenreColorSub")
        SelectRow(main, genre("ドラマ"))
        ' The colour dialog opens; the dialog branch above clicks OK, so ドラマ gets ABCDEF and its
        ' sub-genres are listed as 国内ドラマ|海外ドラマ.
        Ui.Click(f, "btn_GenreColor")
        Ui.Log("SUB " & String.Join("|", subs.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("GENRE_SUB").Value)))
        ' Row 1 is 海外ドラマ, which the test expects saved as ドラマ,海外ドラマ,ABCDEF.
        SelectRow(subs, 1)
        Ui.Click(f, "btn_GenreColorSub")
        ' Logs the value and back colour each time a COLOR_SUB cell is formatted.
        AddHandler subs.CellFormatting, Sub(s, e) If e.ColumnIndex = subs.Columns("COLOR_SUB").Index Then Ui.Log("PAINT " & e.Value & " " & e.CellStyle.BackColor.ToArgb().ToString("X8"))
        ' Reading FormattedValue raises CellFormatting, so the handler logs PAINT ABCDEF FFABCDEF:
        ' the hex text and the same colour with full alpha.
        Dim shown = subs.Rows(1).Cells("COLOR_SUB").FormattedValue
        Ui.Click(f, "btn_OK")
    End Sub

    <Fact>
    Public Sub Options_ColoursFontsAndGenreColoursSavedAndDependentBoxesFollow()
        Dim root = Install()
        Dim log = Run(root, "SetOptions")
        Assert.Contains("ENABLED False False TRAY True", log)
        Assert.Contains("SUB 国内ドラマ|海外ドラマ", log)
        Assert.Contains("PAINT ABCDEF FFABCDEF", log)
        ' A line starting SCRIPT FAILED in the log would mean one of the script's steps threw.
        Assert.DoesNotContain(log, Function(l) l.StartsWith("SCRIPT FAILED"))
        Dim xml = File.ReadAllText(Path.Combine(root, "config.xml"))
        ' The font name is taken from the FONT line after its five-character prefix.
        For Each saved In {"<chk_ChannelLabel>false</chk_ChannelLabel>", "<chk_Scroll>false</chk_Scroll>", "<chk_TaskBar>false</chk_TaskBar>",
                           "<chk_TaskTray>true</chk_TaskTray>", "<fnt_Title>" & log.First(Function(l) l.StartsWith("FONT ")).Substring(5) & "</fnt_Title>",
                           "<nud_Title>12</nud_Title>", "<cbtn_Title>123456</cbtn_Title>", "<txt_TaskTrayBackColor>ABCDEF</txt_TaskTrayBackColor>",
                           "<cmb_GetEpgDays>3</cmb_GetEpgDays>"}
            Assert.Contains(saved, xml)
        Next
        Assert.Contains("ドラマ,ABCDEF", Read(root, "master/genre/genre_main.dat"))
        Assert.Contains("ドラマ,海外ドラマ,ABCDEF", Read(root, "master/genre/genre_sub.dat"))
    End Sub

    Public Shared Sub RefuseThenCancel(f As Form)
        ' The first start shows FormStartup; its OK leads to FormConfig, which is the only form
        ' the rest of the script acts on.
        If f.GetType().Name = "FormStartup" Then Ui.Click(f, "btn_Ok")
        If f.GetType().Name <> "FormConfig" Then Return
        ' With user_channel.dat deleted the list is empty, so this OK is refused with the channel
        ' message.
        Ui.Click(f, "btn_OK")
        CType(Ui.Field(f, "lib_AreaMaster"), ListBox).SelectedIndex = 0
        Ui.Click(f, "btn_ChannelAdd")
        ShowTab(f, "tab_Plugin")
        ' After a channel is added, unchecking the only GetEpg plug-in makes the second OK refuse
        ' with the plug-in message; Cancel then ends the program with EXIT 0.
        CType(Ui.Field(f, "clb_GetEpg"), CheckedListBox).SetItemChecked(0, False)
        Ui.Click(f, "btn_OK")
        Ui.Click(f, "btn_Cancel")
    End Sub

    <Fact>
    Public Sub FirstStart_OkRefusesWithoutAChannelOrAGetEpgPluginAndCancelEnds()
        ' No config.xml and no user_channel.dat make the program start as on its first run.
        Dim root = Install(Nothing)
        File.Delete(Path.Combine(root, "user_channel.dat"))
        Dim log = Run(root, "RefuseThenCancel")
        ' ERR lines are filtered out; the rest must match exactly and in this order.
        Assert.Equal({"FORM FormMain: EpgNavi", "FORM FormStartup: EpgNavi 初回起動", "FORM FormConfig: 設定",
                      "MSG 入力チェック: 表示チャンネルがひとつもありません。1つ以上設定してください",
                      "MSG 入力チェック: 番組取得プラグインはひとつ以上チェックしてください", "EXIT 0"}, log.Where(Function(l) Not l.StartsWith("ERR ")))
        ' The refused and then cancelled channel is not kept.
        Assert.Equal("", File.ReadAllText(Path.Combine(root, "user_channel.dat")))
    End Sub

    ''' <summary>
    ''' Logs "what", the count label (such as 2件) and each row's TITLE, the format that the Search,
    ''' Favourites and Chase tests match.
    ''' </summary>
    Private Shared Sub LogTitles(f As Form, what As String)
        Ui.Log(what & " " & CType(Ui.Field(f, "lbl_DataCount"), Label).Text & " " &
               String.Join("|", Grid(f, "dgr_Program").Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("TITLE").Value)))
    End Sub

    Private Shared Sub Choose(f As Form, combo As String, item As Object)
        CType(Ui.Field(f, combo), ComboBox).SelectedItem = item
    End Sub

    Public Shared Sub Search(f As Form)
        If SearchFromGuide(f) Then Return
        ' A box is checked only for its own search and cleared after it, so conditions don't carry
        ' over to the next search.
        Dim search = Sub(what As String, box As String)
                         If box <> "" Then Check(f, box).Checked = True
                         Ui.Click(f, "btn_Search")
                         LogTitles(f, what)
                         If box <> "" Then Check(f, box).Checked = False
                     End Sub
        Ui.SetText(f, "cmb_Keyword", "ドラマ")
        search("keyword", "")
        ' Row 0 of the keyword hits is 大河ドラマ, so the detail shows its date, 20:00～20:45, [45分] and
        ' ＮＨＫ総合.
        SelectRow(Grid(f, "dgr_Program"), 0)
        Ui.Log("DETAIL " & String.Join(" / ", CType(Ui.Field(f, "txt_Description"), RichTextBox).Lines))
        ' The keyword is cleared so the genre search that follows is not narrowed by it.
        Ui.SetText(f, "cmb_Keyword", "")
        Choose(f, "cmb_Genre", "映画")
        ' Choosing 映画 fills cmb_GenreSub, logged as |洋画|邦画 with an empty first item.
        Ui.Log(Items(f, "cmb_GenreSub"))
        Choose(f, "cmb_GenreSub", "洋画")
        search("genre", "")
        ' Each condition is reset to its empty item before the next one is set.
        Choose(f, "cmb_Genre", "")
        Choose(f, "cmb_Channel", "ＮＨＫ総合")
        search("channel", "")
        Choose(f, "cmb_Channel", "")
        CType(Ui.Field(f, "cmb_Date"), ComboBox).SelectedIndex = 1
        Ui.SetText(f, "txt_StartTime", "20:00")
        Ui.SetText(f, "txt_EndTime", "23:00")
        ' The 20:00 to 23:00 range keeps 大河ドラマ (20:00) and 映画劇場 (21:00) but not ニュース７ at 19:00.
        search("date and time", "")
        Ui.SetText(f, "txt_StartTime", "")
        Ui.SetText(f, "txt_EndTime", "")
        search("new", "chk_New")
        search("reserved", "chk_ReserveCheck")
        search("favourites", "chk_Favorite")
        CType(Ui.Field(f, "rdb_Intelligent"), RadioButton).Checked = True
        Ui.SetText(f, "cmb_Keyword", "大河ドラマ")
        ' With rdb_Intelligent the keyword 大河ドラマ gives 1件, 大河ドラマ alone.
        search("fuzzy", "")
        ' The test expects the keyword list and keyword_history.txt to hold only ドラマ, though 大河ドラマ
        ' was also searched.
        Ui.Log(Items(f, "cmb_Keyword"))
        CloseAll(f)
    End Sub

    <Fact>
    Public Sub Search_ByEachConditionWithFuzzyMatchingAndKeywordHistory()
        Dim root = Install()
        Dim log = Run(root, "Search")
        Assert.Equal({"keyword 2件 大河ドラマ|映画劇場", "cmb_GenreSub: |洋画|邦画", "genre 1件 映画劇場", "channel 2件 ニュース７|大河ドラマ",
                      "date and time 2件 大河ドラマ|映画劇場", "new 1件 ニュース７", "reserved 1件 ニュース７", "favourites 2件 大河ドラマ|映画劇場",
                      "fuzzy 1件 大河ドラマ", "cmb_Keyword: ドラマ"}, log.Where(Function(l) l.Contains("件") OrElse l.StartsWith("cmb_")))
        ' InvariantCulture gives the weekday as an English abbreviation; the parts are joined by
        ' full-width spaces and the detail's lines by " / ".
        Assert.Contains("DETAIL " & Day.ToString("yyyy/MM/dd(ddd)", Globalization.CultureInfo.InvariantCulture) & "　20:00～20:45　[45分]　ＮＨＫ総合 / 大河ドラマ / 第１話 / 城の物語 / ドラマ国内ドラマ / ", log)
        Assert.Equal({"ドラマ"}, Read(root, "keyword_history.txt"))
    End Sub

    Private Shared Sub DoubleClick(f As Form, list As String, index As Integer)
        CType(Ui.Field(f, list), ListBox).SelectedIndex = index
        ' Selecting an item raises no double-click, so the list's MouseDoubleClick handler is
        ' invoked with a two-click left-button event.
        Ui.Invoke(f, list & "_MouseDoubleClick", Ui.Field(f, list), New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
    End Sub

    Public Shared Sub Favourites(f As Form)
        If SearchFromGuide(f) Then Return
        If f.GetType().Name = "FormKeyword" Then
            Ui.SetText(f, "txt_Keyword", "ニュース")
            Ui.Click(f, "btn_Ok")
            Return
        End If
        ShowTab(f, "tab_Favorite")
        ' btn_FavoriteAdd opens FormKeyword, where the branch above enters ニュース, giving ドラマ|ニュース.
        Ui.Click(f, "btn_FavoriteAdd")
        Ui.Log(Items(f, "lst_Favorite"))
        ' Double-clicking ニュース narrows the list to ニュース７ (1件).
        DoubleClick(f, "lst_Favorite", 1)
        LogTitles(f, "narrowed")
        CType(Ui.Field(f, "lst_Favorite"), ListBox).SelectedIndex = 0
        ' Index 0 is ドラマ, so only ニュース is left in keyword_favorite.txt.
        Ui.Click(f, "btn_FavoriteDel")
        CloseAll(f)
    End Sub

    <Fact>
    Public Sub Favourites_AddedWithFormKeywordNarrowTheListAndAreDeleted()
        Dim root = Install()
        Dim log = Run(root, "Favourites")
        Assert.Contains("lst_Favorite: ドラマ|ニュース", log)
        Assert.Contains("narrowed 1件 ニュース７", log)
        Assert.Equal({"ニュース"}, Read(root, "keyword_favorite.txt"))
    End Sub

    ''' <summary>A right-click on ROW of the grid, where the mouse would give it.</summary>
    Private Shared Sub RightClick(f As Form, grid As String, row As Integer)
        Dim dgr = CType(Ui.Field(f, grid), DataGridView)
        ' The TITLE column is used in the programme grid and R_TITLE in the reservation grid; the
        ' point is 2 pixels inside the cell. GetCellDisplayRectangle is empty for a row not on
        ' screen.
        Dim cell = dgr.GetCellDisplayRectangle(dgr.Columns(If(grid = "dgr_Program", "TITLE", "R_TITLE")).Index, row, False)
        ' One dgr_MouseDown handler serves both grids; the event carries a right-button click
        ' inside the row's cell.
        Ui.Invoke(f, "dgr_MouseDown", dgr, New MouseEventArgs(MouseButtons.Right, 1, cell.X + 2, cell.Y + 2, 0))
        Dim menu = CType(Ui.Field(f, If(grid = "dgr_Program", "cms_Program", "cms_Reserved")), ContextMenuStrip)
        ' The menu items are logged, as texts, after the handler has set them up.
        Ui.Log("MENU " & String.Join("|", menu.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text)))
    End Sub

    Public Shared Sub Chase(f As Form)
        If SearchFromGuide(f) Then Return
        If f.GetType().Name = "FormChase" Then
            Ui.Log("CHASE " & Ui.Field(f, "txt_Channel").Text & " " & Ui.Field(f, "txt_Title").Text)
            Ui.Click(f, "btn_Ok")
            Return
        End If
        ' Row 1 of the opening list is 大河ドラマ; the menu shows search_google|番組追跡へ追加.
        RightClick(f, "dgr_Program", 1)
        ' mnu_Favorite is the 番組追跡へ追加 item; it opens FormChase, whose branch above logs ＮＨＫ総合
        ' 大河ドラマ and accepts.
        Ui.Click(f, "mnu_Favorite")
        ShowTab(f, "tab_Chase")
        Ui.Log(Items(f, "lst_Chase"))
        ' lst_Chase is 映画劇場|大河ドラマ, so index 1 narrows to 大河ドラマ.
        DoubleClick(f, "lst_Chase", 1)
        LogTitles(f, "narrowed")
        CType(Ui.Field(f, "lst_Chase"), ListBox).SelectedIndex = 0
        ' Deleting index 0 (映画劇場) leaves NHK1,大河ドラマ in program_chase.txt.
        Ui.Click(f, "btn_ChaseDel")
        CloseAll(f)
    End Sub

    <Fact>
    Public Sub Chase_AddedFromTheProgrammeMenuNarrowsTheListAndIsDeleted()
        Dim root = Install()
        Dim log = Run(root, "Chase")
        Assert.Contains("MENU search_google|番組追跡へ追加", log)
        Assert.Contains("CHASE ＮＨＫ総合 大河ドラマ", log)
        Assert.Contains("lst_Chase: 映画劇場|大河ドラマ", log)
        Assert.Contains("narrowed 1件 大河ドラマ", log)
        Assert.Equal({"NHK1,大河ドラマ"}, Read(root, "program_chase.txt"))
    End Sub

    Public Shared Sub RunPlugins(f As Form)
        If SearchFromGuide(f) Then Return
        ' Row 2 is 映画劇場, ID 3; item 0 of its menu is Fake, the first in Plugin_ActEpg.
        RightClick(f, "dgr_Program", 2)
        CType(Ui.Field(f, "cms_Program"), ContextMenuStrip).Items(0).PerformClick()
        SelectRow(Grid(f, "dgr_Program"), 0)
        ' A double-click on row 0 (ID 1) starts the cmb_ProgramClick plug-in, Fake.
        Ui.Invoke(f, "dgr_DoubleClick", Grid(f, "dgr_Program"), EventArgs.Empty)
        ' Tab index 1 shows the reservation grid, which must be on screen for RightClick's
        ' rectangle.
        CType(Ui.Field(f, "tab_Main"), TabControl).SelectedIndex = 1
        ' Looks up a reservation row by its R_ID text, so the grid's order does not matter.
        Dim row = Function(id As String) Grid(f, "dgr_Reserved").Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("R_ID").Value) = id).Index
        RightClick(f, "dgr_Reserved", row("101"))
        CType(Ui.Field(f, "cms_Reserved"), ContextMenuStrip).Items(0).PerformClick()
        ' The right-click left reservation 101 current, so this double-click starts Fake for it a
        ' second time.
        Ui.Invoke(f, "dgr_DoubleClick", Grid(f, "dgr_Reserved"), EventArgs.Empty)
        ' A weekly reservation has no start date: it gets today's broadcast day.
        SelectRow(Grid(f, "dgr_Reserved"), row("102"))
        Ui.Invoke(f, "dgr_DoubleClick", Grid(f, "dgr_Reserved"), EventArgs.Empty)
        CloseAll(f)
    End Sub

    <Fact>
    Public Sub Plugins_RunFromTheRightClickMenusAndByDoubleClickWithTheGuidesArguments()
        ' The two Click settings pick Fake for double-clicks; Fake listed first in Plugin_ActEpg
        ' puts it first in the menu, as in MENU Fake|search_google|番組追跡へ追加.
        Dim root = Install("<cmb_ProgramClick>Fake</cmb_ProgramClick><cmb_ReservedClick>Fake</cmb_ReservedClick>" &
                           "<Plugin_ActEpg>Fake.exe,search_google.exe</Plugin_ActEpg><Plugin_ActRec>Fake.exe</Plugin_ActRec>")
        Dim actEpg = FakePlugin(root, "act_epg"), actRec = FakePlugin(root, "act_rec")
        ' Reservation 102 has no date fields and 火 as its weekday field.
        Harness.WriteData(Path.Combine(root, "data", "rec", "Get_RD.dat"), "101,NHK1," & Day.ToString("yyyy,MM,dd") & ",,,,,19:00,19:30,ニュース７,,,FF8000,R1,,,True,",
                          "102,TV4,,,,,,,火,21:00,22:54,映画劇場,,,FF8000,R1,,,True,")
        Dim log = Run(root, "RunPlugins")
        Assert.Equal({"MENU Fake|search_google|番組追跡へ追加", "MENU Fake"}, log.Where(Function(l) l.StartsWith("MENU")))
        Dim args = Path.Combine(root, "args.txt")
        ' The plug-ins run on their own, so the test waits up to 50 × 200 ms for all five lines.
        For wait = 1 To 50
            If File.Exists(args) AndAlso Read(root, "args.txt").Length = 5 Then Exit For
            Threading.Thread.Sleep(200)
        Next
        ' The guide's plug-in gets FILE=<guide file> and ID=<programme ID>: here 1 by double-click
        ' and 3 from the menu.
        Dim guide = actEpg & " FILE=" & Day.ToString("yyMMdd") & "_test.dat ID="
        Dim reservation = actRec & " FILE=Get_RD.dat ID=101 DATE=" & Day.ToString("yyMMdd") & " CHANNEL=NHK1"
        Dim weekly = actRec & " FILE=Get_RD.dat ID=102 DATE=" & Day.ToString("yyMMdd") & " CHANNEL=TV4"
        ' The lines are sorted because the five runs may append in any order.
        Assert.Equal({guide & "1", guide & "3", reservation, reservation, weekly}, Read(root, "args.txt").OrderBy(Function(l) l))
    End Sub
End Class
