' Handles the main EPG form's menu and toolbar commands: running EPG and reservation plugin
' executables, saving settings, registering favourite programs, keyword search and scrolling the
' program grid. Each plugin run goes through three steps: a click starts a background thread, the
' thread runs the plugin's exe and waits for it to exit, then it Invokes a finish routine on the
' UI thread. Each plugin kind has a thread field and a menu-name field that serve as both a busy
' flag and shared state. The finish routine or the worker's exception handler clears them. Finish
' routines act on .reget and .reload marker files placed beside the plugin exe. Search and
' favourite code set a RowFilter on the shared dv_Program view, read the matching rows, and then
' set the filter back to empty.
Imports System.IO
Imports System.Text
Imports System.Xml.Serialization

Partial Public Class FormMain
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    '******************************************************************************
    '* 機能       : レコーダー情報取得完了
    '* 
    '* 機能説明   : なし
    '* 
    '* 返り値     : なし
    '******************************************************************************
    Public Sub GetRecFinish()
        ' Clearing GetRec_Thread in the Finally block returns it to Nothing even when the message
        ' or the redraw throws.
        Try

            ' The completion box appears only while chk_FinishMessage is False, so setting that
            ' option silences it.
            If cls_Config.chk_FinishMessage = False Then
                MessageBox.Show("取得完了しました。", "GetRec", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If

            ' The grid is redrawn before the status label is stamped with the completion time.
            ReDraw_Program()

            '状況表示
            ToolStripStatusLabel1.Text = Format(Now, "yyyy/MM/dd HH:mm:ss") & "：レコーダー情報取得完了しました。"

        Catch ex As Exception
            Write_Error("GetRecFinishDelegate", ex.Message)
        Finally
            GetRec_Thread = Nothing
        End Try
    End Sub

#Region "EPG補完"
    '******************************************************************************
    '* 機能       : EPG補完処理するプラグインメニュー表示
    '* 
    '* 機能説明   : なし
    '* 
    '* 返り値     : なし
    '******************************************************************************
    Private ActEpg_MenuName As String = ""

    ''' <summary>
    ''' The menu item's Name is used as the plugin file's base name. While ActEpg_Thread is not
    ''' Nothing, further clicks are ignored, so only one EPG plugin run can be active at a time.
    ''' </summary>
    Private Sub mnu_ActEpg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' If sender is not a ToolStripMenuItem, DirectCast throws, and the Catch below logs it
            ' without starting a thread.
            Dim menu As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)

            If ActEpg_Thread Is Nothing Then
                ' The worker thread and the finish routine both read ActEpg_MenuName to build the
                ' plugin paths. The finish routine resets it to an empty string.
                ActEpg_MenuName = menu.Name
                'スレッドオブジェクトを作成する
                ActEpg_Thread = New System.Threading.Thread(AddressOf mnu_ActEpg_Auto_Thread)
                ' As a background thread it does not keep the process alive if the form closes
                ' while a plugin is still running.
                ActEpg_Thread.IsBackground = True
                'スレッドを開始する
                ActEpg_Thread.Start()
            End If

        Catch ex As Exception
            Write_Error("mnu_ActEpg_Click", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. For menu name "Foo" it starts Path_Plugin_ActEpg &amp; "Foo.exe"
    ''' with the argument string "FILE=&lt;CurrentFile&gt; ID=&lt;CurrentID&gt;".
    ''' </summary>
    Private Sub mnu_ActEpg_Auto_Thread()
        Try
            ' If the exe is missing, no process starts, but the finish delegate still runs below,
            ' so the busy state is still cleared.
            If File.Exists(Path_Plugin_ActEpg & ActEpg_MenuName & ".exe") Then
                Dim myProcess As Process = Process.Start(Path_Plugin_ActEpg & ActEpg_MenuName & ".exe", "FILE=" & CurrentFile & " ID=" & CurrentID)
                ' WaitForExit blocks only this worker, not the UI. Any marker files the plugin
                ' writes therefore exist before the finish routine looks for them.
                myProcess.WaitForExit()     ' プロセスの終了を待つ
                myProcess.Close()           ' プロセスの終了
                myProcess.Dispose()         ' リソースを解放する
            End If

            ' Invoke runs the finish delegate synchronously on the UI thread, and this worker
            ' waits until it returns.
            Invoke(dlg_ActEpgFinish)

        Catch ex As Exception
            ' If something before the Invoke throws, the finish routine never runs. Both fields
            ' are reset here so a later click can start a new run.
            ActEpg_Thread = Nothing
            ActEpg_MenuName = ""
            Write_Error("mnu_ActEpg_Auto_Thread", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after the plugin has exited, and still needs ActEpg_MenuName to build
    ''' the marker paths. That is why the name is cleared only in this method's Finally block.
    ''' </summary>
    Public Sub ActEpgFinish()
        Dim vInfo As System.Diagnostics.FileVersionInfo = Nothing

        Try
            If cls_Config.chk_ActEpgGetRec Then
                If File.Exists(Path_Plugin_ActEpg & ActEpg_MenuName & ".reget") Then
                    ' Only the first line is used: the loop stores one line in
                    ' SelectedRecMenuItemName and exits. An empty file leaves
                    ' SelectedRecMenuItemName unchanged.
                    Using sr As New StreamReader(Path_Plugin_ActEpg & ActEpg_MenuName & ".reget", System.Text.Encoding.GetEncoding(932))
                        While sr.Peek() > -1
                            SelectedRecMenuItemName = sr.ReadLine
                            Exit While
                        End While
                    End Using

                    ' The plugin exe's version resource is read so its Comments text can decide
                    ' whether a recorder retrieval follows.
                    vInfo = FileVersionInfo.GetVersionInfo(Path_Plugin_ActEpg & ActEpg_MenuName & ".exe")

                    ' Both substrings must appear in Comments. If Comments is Nothing, InStr
                    ' returns 0 and the retrieval is skipped.
                    If InStr(vInfo.Comments, "予約", CompareMethod.Binary) > 0 And InStr(vInfo.Comments, "インターフェース", CompareMethod.Binary) > 0 Then
                        '予約取得実行
                        GetRec_Auto_Click()
                    End If


                    ' Deleting the marker after handling means each .reget is acted on once. The
                    ' marker is deleted only when chk_ActEpgGetRec is True.
                    File.Delete(Path_Plugin_ActEpg & ActEpg_MenuName & ".reget")

                End If
            End If

            ' The .reload marker is checked whatever the chk_ActEpgGetRec setting. It triggers a
            ' redraw and is then deleted.
            If File.Exists(Path_Plugin_ActEpg & ActEpg_MenuName & ".reload") Then
                '更新
                ReDraw_Program()
                File.Delete(Path_Plugin_ActEpg & ActEpg_MenuName & ".reload")
            End If

        Catch ex As Exception
            Write_Error("ActEpgFinishDelegate", ex.Message)
        Finally
            ' Resetting both fields here reopens the click handler for the next plugin run.
            ActEpg_Thread = Nothing
            ActEpg_MenuName = ""
        End Try
    End Sub
#End Region

#Region "予約"
    '******************************************************************************
    '* 機能       : 予約プラグインメニュー表示
    '* 
    '* 機能説明   : なし
    '* 
    '* 返り値     : なし
    '******************************************************************************
    Private ActRec_MenuName As String = ""

    ''' <summary>
    ''' Follows the same pattern as the EPG plugin, but with its own thread and name fields. An EPG
    ''' plugin and a reservation plugin can therefore run at the same time.
    ''' </summary>
    Private Sub mnu_ActRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim menu As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)


            If ActRec_Thread Is Nothing Then
                ActRec_MenuName = menu.Name
                'スレッドオブジェクトを作成する
                ActRec_Thread = New System.Threading.Thread(AddressOf mnu_ActRec_Auto_Thread)
                ActRec_Thread.IsBackground = True
                'スレッドを開始する
                ActRec_Thread.Start()
            End If

        Catch ex As Exception
            Write_Error("mnu_ActRec_Click", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the selected reservation box to the plugin. The box's Name holds "FILE:ID", and its X
    ''' position yields the date or the channel, depending on the grid mode.
    ''' </summary>
    Private Sub mnu_ActRec_Auto_Thread()
        Try
            If File.Exists(Path_Plugin_ActRec & ActRec_MenuName & ".exe") Then
                Dim myProcess As Process
                Dim chk_Date As String = ""
                Dim chk_Channel As String = ""

                ' Adjacent columns overlap by one pixel, so the column index is X \ (Channel_Width
                ' - 1). For example, with Channel_Width 101 and X 300, the index is 300 \ 100 = 3,
                ' and in week mode the date is today plus 3 days.
                If Week_Mode = True Then
                    ' Hours 0 to 4 count as the previous day, so the offset drops by one. At
                    ' 02:00, column 0 gives yesterday's date, the same rule Now_Focus uses when
                    ' picking a tab.
                    If (Now.Hour >= 0 And Now.Hour <= 4) Then
                        chk_Date = Format(Now.AddDays(CInt(pb_CurrentReserved.Location.X \ (Channel_Width - 1)) - 1), "yyMMdd")
                    Else
                        chk_Date = Format(Now.AddDays(CInt(pb_CurrentReserved.Location.X \ (Channel_Width - 1))), "yyMMdd")
                    End If
                    ' In week mode every column shows the same channel, so the channel comes from
                    ' Current_Channel.
                    chk_Channel = Current_Channel
                Else
                    ' In day mode columns are channels. An index past the last channel falls back
                    ' to the last one: with 5 channels and index 7, row 4 is used.
                    If dv_UserChannel.Count - 1 >= CInt(pb_CurrentReserved.Location.X \ (Channel_Width - 1)) Then
                        chk_Channel = dv_UserChannel(pb_CurrentReserved.Location.X \ (Channel_Width - 1)).Row("CHANNEL_CODE")
                    Else
                        chk_Channel = dv_UserChannel(dv_UserChannel.Count - 1).Row("CHANNEL_CODE")
                    End If
                    chk_Date = Current_Date
                End If

                ' A Name of "abc:123" gives FILE=abc ID=123. A Name without ':' makes the index
                ' (1) throw, and the Catch below logs it.
                myProcess = Process.Start(Path_Plugin_ActRec & ActRec_MenuName & ".exe", "FILE=" & pb_CurrentReserved.Name.Split(CChar(":"))(0) & " ID=" & pb_CurrentReserved.Name.Split(CChar(":"))(1) & " DATE=" & chk_Date & " CHANNEL=" & chk_Channel)
                myProcess.WaitForExit()     ' プロセスの終了を待つ
                myProcess.Close()           ' プロセスの終了
                myProcess.Dispose()         ' リソースを解放する
            End If

            Invoke(dlg_ActRecFinish)

        Catch ex As Exception
            ActRec_Thread = Nothing
            ActRec_MenuName = ""
            Write_Error("mnu_ActRec_Auto_Thread", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors ActEpgFinish using the ActRec paths. Its .reget handling is also gated by the
    ''' chk_ActEpgGetRec setting.
    ''' </summary>
    Public Sub ActRecFinish()
        Dim vInfo As System.Diagnostics.FileVersionInfo = Nothing

        Try
            If cls_Config.chk_ActEpgGetRec Then
                If File.Exists(Path_Plugin_ActRec & ActRec_MenuName & ".reget") Then
                    ' As in the EPG routine, only the first line of the marker file is stored.
                    Using sr As New StreamReader(Path_Plugin_ActRec & ActRec_MenuName & ".reget", System.Text.Encoding.GetEncoding(932))
                        While sr.Peek() > -1
                            SelectedRecMenuItemName = sr.ReadLine
                            Exit While
                        End While
                    End Using

                    If File.Exists(Path_Plugin_ActRec & ActRec_MenuName & ".reget") Then
                        vInfo = FileVersionInfo.GetVersionInfo(Path_Plugin_ActRec & ActRec_MenuName & ".exe")

                        If InStr(vInfo.Comments, "予約", CompareMethod.Binary) > 0 And InStr(vInfo.Comments, "インターフェース", CompareMethod.Binary) > 0 Then
                            '予約取得実行
                            GetRec_Auto_Click()
                        End If

                        ' The marker is deleted whether or not the retrieval ran, so it is handled
                        ' once.
                        File.Delete(Path_Plugin_ActRec & ActRec_MenuName & ".reget")
                    End If

                End If
            End If

            ' Independent of the setting, a .reload marker forces a redraw and is then removed.
            If File.Exists(Path_Plugin_ActRec & ActRec_MenuName & ".reload") Then
                'EPG再読み込み
                ReDraw_Program()
                File.Delete(Path_Plugin_ActRec & ActRec_MenuName & ".reload")
            End If
        Catch ex As Exception
            Write_Error("ActRecFinishDelegate", ex.Message)
        Finally
            ' Clearing both fields allows the next reservation plugin run.
            ActRec_Thread = Nothing
            ActRec_MenuName = ""
        End Try
    End Sub
#End Region

    '******************************************************************************
    '* 機能       : 日付変更（カレンダー表示）
    '* 
    '* 機能説明   : なし
    '* 
    '* 返り値     : なし
    '******************************************************************************

    Private Sub mnu_OpenPast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_OpenPast.Click
        ' The menu item and the calendar button share Date_Change.
        Date_Change()
    End Sub

    Private Sub btn_Calendar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Calendar.Click
        Date_Change()
    End Sub

    '******************************************************************************
    '* 機能       : 環境設定変更
    '* 
    '* 機能説明   : なし
    '* 
    '* 返り値     : なし
    '******************************************************************************
    Private Sub mnu_Config_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Config.Click
        ' The menu item and the toolbar button share Config_Click.
        Config_Click()
    End Sub

    Private Sub btn_Config_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Config.Click
        Config_Click()
    End Sub

    ''' <summary>
    ''' Settings are saved and reapplied only when the dialog returns DialogResult.Yes. Any other
    ''' result leaves the file untouched and skips InitConfig.
    ''' </summary>
    Private Sub Config_Click()
        Dim frm_Con As New FormConfig

        Try
            frm_Con.cls_Config = cls_Config

            If frm_Con.ShowDialog() = DialogResult.Yes Then
                'プログラムディレクトリにConfig.xmlを作成
                serializer = New XmlSerializer(GetType(ClassConfig))
                ' FileMode.Create truncates an existing file, so shorter XML leaves no trailing
                ' bytes from an earlier save.
                Using fs As New FileStream(Path_Config_Xml, FileMode.Create)
                    serializer.Serialize(fs, cls_Config)
                End Using
                serializer = Nothing

                MessageBox.Show("正常に保存しました。", "設定保存", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                ' InitConfig runs after the save, so the form applies settings that are already on
                ' disk.
                InitConfig()
            End If
        Catch ex As Exception
            Write_Error("Config_Click", ex.Message)
        End Try

        ' Placed after Try/Catch, so the dialog is disposed even when saving threw and was logged.
        frm_Con.Dispose()
    End Sub

    '******************************************************************************
    '* 機能       : お気に入り番組
    '* 
    '* 機能説明   : なし
    '* 
    '* 返り値     : なし
    '******************************************************************************
    Private Sub mnu_Favorite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Registers the current program's channel and title as a chase entry. The existing list is
        ' reloaded from file first, the entry is appended only if it is new, and then the whole
        ' file is rewritten.
        Try
            Dim menu As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
            Dim flg As Boolean

            ' dv_Program is shared with drawing and search. The filter narrows it to the CurrentID
            ' rows and is set back to empty after use.
            dv_Program.RowFilter = "ID = '" & CurrentID & "'"

            ' If no row matches CurrentID, no dialog is shown.
            If dv_Program.Count > 0 Then
                '設定読み込み
                Read_Chase()

                ' frm_Chase is disposed after every use below, so each later call rebuilds it
                ' here.
                If frm_Chase.IsDisposed Then
                    frm_Chase = New FormChase
                End If

                frm_Chase.txt_Channel.Text = CStr(hash_ChannelName.Item(dv_Program(0)("CHANNEL_CODE").ToString))
                frm_Chase.txt_Title.Text = dv_Program(0)("TITLE").ToString

                If frm_Chase.ShowDialog() = DialogResult.OK Then
                    flg = False

                    For i As Integer = 0 To ary_ChaseList.Count - 1
                        ' Commas in the title become "、" so the stored value has exactly one
                        ' comma, which Read_Chase splits on. Channel "101" with title "A,B" gives
                        ' "101,A、B". The flag is set if any existing value matches exactly.
                        If ary_ChaseList(i).value = dv_Program(0)("CHANNEL_CODE").ToString & "," & dv_Program(0)("TITLE").ToString.Replace(",", "、") Then
                            'TITLE一致フラグ
                            flg = True
                        End If
                    Next

                    If flg = False Then
                        ' The first argument keeps the original title, commas included. The second
                        ' is the comma-safe stored line.
                        ary_ChaseList.Add(New ChaseList(dv_Program(0)("TITLE").ToString, dv_Program(0)("CHANNEL_CODE").ToString & "," & dv_Program(0)("TITLE").ToString.Replace(",", "、")))
                    End If

                    '設定保存
                    SaveChase()
                End If

                frm_Chase.Dispose()
            End If
            dv_Program.RowFilter = ""

        Catch ex As Exception
            Write_Error("mnu_Favorite_Click", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads ary_ChaseList only when the file exists; otherwise the list is left as it is. Each
    ''' non-empty line becomes an entry whose title is the text after the first comma, so "101,News"
    ''' gives "News".
    ''' </summary>
    Private Sub Read_Chase()
        Dim line As String

        Try
            If File.Exists(Path_Program_Chase) Then
                ary_ChaseList.Clear()

                Using sr As New StreamReader(Path_Program_Chase, enc_jis)
                    line = ""

                    While sr.Peek() > -1
                        line = sr.ReadLine

                        If line <> "" Then
                            ' A line without a comma makes index (1) throw. The Catch logs it,
                            ' reading stops at that line, and entries added before it remain.
                            ary_ChaseList.Add(New ChaseList(line.Trim().Split(CChar(","))(1), line.Trim))
                        End If
                    End While
                End Using
            End If

        Catch ex As Exception
            Write_Error("Read_Chase", ex.Message)
        End Try
    End Sub

    '******************************************************************************
    '* 機能       : キーワード記録
    '* 
    '* 機能説明   : なし
    '* 
    '* 返り値     : なし
    '******************************************************************************
    Private Sub SaveChase()
        ' Rewrites the chase file from ary_ChaseList, one stored value per line ending in CRLF. An
        ' empty list leaves an empty file.
        Try
            If File.Exists(Path_Program_Chase) Then
                File.Delete(Path_Program_Chase)
            End If

            Using fs As New FileStream(Path_Program_Chase, FileMode.OpenOrCreate, FileAccess.ReadWrite)
                ' Sets the shared enc_jis, so later Read_Chase calls decode with the same encoding
                ' used here.
                enc_jis = Encoding.GetEncoding("Shift-JIS")

                Using sw As New StreamWriter(fs, enc_jis)
                    ' The file was just deleted and recreated, so its end is position 0 and
                    ' writing starts at the beginning.
                    sw.BaseStream.Seek(0, SeekOrigin.End)

                    For i As Integer = 0 To ary_ChaseList.Count - 1
                        sw.Write(ary_ChaseList(i).value & vbCrLf)
                    Next
                End Using
            End Using
        Catch ex As Exception
            Write_Error("SaveChase", ex.Message)
        End Try
    End Sub

    '******************************************************************************
    '* 機能       : 更新メニュー
    '* 
    '* 機能説明   : なし
    '* 
    '* 返り値     : なし
    '******************************************************************************
    Private Sub mnu_Reload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Reload.Click
        '更新
        ReDraw_Program()

        '状況表示
        ToolStripStatusLabel1.Text = Format(Now, "yyyy/MM/dd HH:mm:ss") & "：更新しました。"
    End Sub

    ''' <summary>
    ''' Same steps as mnu_Reload_Click: redraw, then stamp the status label with the time.
    ''' </summary>
    Private Sub btn_Reload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Reload.Click
        '更新
        ReDraw_Program()

        '状況表示
        ToolStripStatusLabel1.Text = Format(Now, "yyyy/MM/dd HH:mm:ss") & "：更新しました。"
    End Sub

    '******************************************************************************
    '* 機能       : バージョン情報
    '* 
    '* 機能説明   : なし
    '* 
    '* 返り値     : なし
    '******************************************************************************
    Private Sub mnu_Version_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Version.Click
        ' A new version dialog is created on each call and disposed once the modal window closes.
        Dim frm_Ver As New FormVersion

        If frm_Ver.IsDisposed Then
            frm_Ver = New FormVersion
        End If

        frm_Ver.ShowDialog()
        frm_Ver.Dispose()
    End Sub

    '******************************************************************************
    '* 機能       : 閉じる
    '* 
    '* 機能説明   : なし
    '* 
    '* 返り値     : なし
    '******************************************************************************
    Private Sub mnu_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Close.Click
        ' Close raises the form's closing events, so any shutdown handling there still runs.
        Me.Close()
    End Sub

    '******************************************************************************
    '* 機能       : ヘルプ
    '* 
    '* 機能説明   : なし
    '* 
    '* 返り値     : なし
    '******************************************************************************
    Private Sub mnu_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Help.Click
        ' Any error while opening help, for example a missing help file, is swallowed without
        ' logging.
        Try
            Help.ShowHelp(Me, HelpProvider1.HelpNamespace, HelpNavigator.Topic)
        Catch ex As Exception
        End Try
    End Sub

    '******************************************************************************
    '* 機能       : 検索一覧
    '* 
    '* 機能説明   : なし
    '* 
    '* 返り値     : なし
    '******************************************************************************
    Private Sub btn_SearchList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SearchList.Click
        ' Opens the search list window. If the grid is in week mode, it first switches to day mode
        ' and rebuilds the grid for all user channels.
        Try
            If frm_Search.IsDisposed Then
                frm_Search = New FormSearch
            End If

            '週間モード設定または手動
            If Week_Mode = True Then
                Week_Mode = False

                Create_Tab()

                ' The old PictureBox is removed from the panel before it is disposed and replaced.
                pnl_ProgramMain.Controls.Clear()

                If pb_Program IsNot Nothing Then pb_Program.Dispose()
                pb_Program = New PictureBox
                pnl_ProgramMain.Controls.Add(pb_Program)
                pb_Program.Location = New Point(0, 0)
                ' Width is Count * Channel_Width - Count + 2 because neighbouring columns share
                ' one pixel. For 10 channels of width 100 that is 1000 - 10 + 2 = 992. Height is
                ' 24 hours of OneHour_Height.
                pb_Program.Size = New Size(dv_UserChannel.Count * Channel_Width - dv_UserChannel.Count + 2, OneHour_Height * 24)
                ' The mouse handlers must be attached again because this is a new PictureBox
                ' instance.
                AddHandler pb_Program.MouseDown, AddressOf Me.pb_Program_MouseDown
                AddHandler pb_Program.MouseMove, AddressOf Me.pb_Program_MouseMove
                AddHandler pb_Program.MouseUp, AddressOf Me.pb_Program_MouseUp
                AddHandler pb_Program.Click, AddressOf Me.pb_Program_Click
                AddHandler pb_Program.DoubleClick, AddressOf Me.pb_Program_DoubleClick
                AddHandler pb_Program.MouseLeave, AddressOf Me.pb_Program_MouseLeave
                AddHandler pb_Program.MouseHover, AddressOf Me.pb_Program_MouseHover

                If img_Program IsNot Nothing Then img_Program.Dispose()
                ' The bitmap matches the PictureBox size, so drawing covers the whole grid.
                img_Program = New Bitmap(dv_UserChannel.Count * Channel_Width - dv_UserChannel.Count + 2, OneHour_Height * 24)

                ReDraw_Program()
            End If

            ' frm_Search is recreated when disposed and shown modeless, so the main form stays
            ' usable.
            frm_Search.Show()
            frm_Search.BringToFront()

        Catch ex As Exception
            Write_Error("btn_SearchList_Click", ex.Message)
        End Try
    End Sub

    '******************************************************************************
    '* 機能       : 検索
    '* 
    '* 機能説明   : なし
    '* 
    '* 返り値     : なし
    '******************************************************************************
    Private Sub btn_Search_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Search.Click
        ' Acts as a toggle. Outside search mode, an empty condition shows a prompt. Inside search
        ' mode, an empty condition leaves the mode and redraws. Otherwise it builds a RowFilter,
        ' collects the hit keys and redraws.
        Dim chk_Filter As String = ""
        Dim kwd_Cnt As Integer = 0
        Dim chk_KeyWord As String = ""

        Try
            If tbp_TabPage Is Nothing Then Exit Sub
            If pb_Program Is Nothing Then Exit Sub

            Cursor.Current = Cursors.WaitCursor
            ary_SearchHitID.Clear()

            If Search_Mode = False Then
                ' SelectedIndex 0 or -1 both count as no genre chosen.
                If cmb_SearchGenre.SelectedIndex <= 0 And cmb_SearchKeyWord.Text = "" And Me.chk_Keyword.Checked = False Then
                    MessageBox.Show("検索条件を指定してください", "入力確認", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    ToolStripStatusLabel1.Text = ""
                    Exit Sub
                Else
                    Search_Mode = True
                End If
            Else
                If cmb_SearchGenre.SelectedIndex <= 0 And cmb_SearchKeyWord.Text = "" And Me.chk_Keyword.Checked = False Then
                    Search_Mode = False
                    Draw_Program()
                    Exit Sub
                End If
            End If

            'ジャンルが指定されていたら
            If cmb_SearchGenre.SelectedIndex >= 1 Then
                ' Genre X gives the clause "GENRE ='X' ", and later clauses are appended with AND.
                chk_Filter &= "GENRE ='" & cmb_SearchGenre.Items(cmb_SearchGenre.SelectedIndex).ToString & "' "
            End If

            '検索キーワード入力欄
            If cmb_SearchKeyWord.Text <> "" Then
                If chk_Filter <> "" Then
                    chk_Filter &= " AND "
                End If
                ' The keyword is converted to full width before matching. Input "abc" becomes
                ' "ａｂｃ" and is matched with LIKE against TITLE, SUB_TITLE and DETAIL.
                chk_Filter &= "(TITLE LIKE '%" & StrConv(cmb_SearchKeyWord.Text, VbStrConv.Wide, 1041) & "%' OR SUB_TITLE LIKE '%" & StrConv(cmb_SearchKeyWord.Text, VbStrConv.Wide, 1041) & "%' OR DETAIL LIKE '%" & StrConv(cmb_SearchKeyWord.Text, VbStrConv.Wide, 1041) & "%') "
            End If

            If Me.chk_Keyword.Checked Then
                'キーワード読み込み
                Read_KeywordFavorite()


                ' With an empty favourite keyword list no clause is added. A check box with no
                ' other condition then leaves the filter empty, which matches every row.
                If ary_Keyword.Count > 0 Then
                    If chk_Filter <> "" Then
                        chk_Filter &= " AND "
                    End If
                    chk_Filter &= "("

                    For Each kwd As String In ary_Keyword
                        chk_KeyWord = kwd

                        ' kwd_Cnt puts OR between keyword groups. The whole group sits in one pair
                        ' of parentheses, so it is ANDed as a single unit with the earlier
                        ' clauses.
                        If kwd_Cnt > 0 Then chk_Filter &= " OR "

                        chk_Filter &= "TITLE LIKE '%" & StrConv(chk_KeyWord, VbStrConv.Wide, 1041) & "%' OR SUB_TITLE LIKE '%" & StrConv(chk_KeyWord, VbStrConv.Wide, 1041) & "%' OR DETAIL LIKE '%" & StrConv(chk_KeyWord, VbStrConv.Wide, 1041) & "%'"

                        kwd_Cnt += 1
                    Next
                    chk_Filter &= ")"
                End If
            End If

            dv_Program.RowFilter = chk_Filter

            If dv_Program.Count > 0 Then
                For i As Integer = 0 To dv_Program.Count - 1
                    ' The hit key is FILE_NAME followed by ID. Contains keeps each key once even
                    ' if several rows match.
                    If ary_SearchHitID.Contains(dv_Program(i)("FILE_NAME") & dv_Program(i)("ID")) = False Then
                        ary_SearchHitID.Add(dv_Program(i)("FILE_NAME") & dv_Program(i)("ID"))
                    End If
                Next
            End If
            ' The filter is cleared before Draw_Program so the full view is available while
            ' ary_SearchHitID holds the hits.
            dv_Program.RowFilter = ""

            Draw_Program()

            ' Only typed keywords are saved to history, and the history is then read back in.
            If cmb_SearchKeyWord.Text <> "" Then
                'キーワード保存
                HistorySave(cmb_SearchKeyWord.Text)

                'キーワード読み込み
                Read_KeywordHistory()
            End If

        Catch ex As Exception
            Write_Error("btn_Search_Click", ex.Message)
        Finally
            ' Finally also runs on the Exit Sub paths above, so the wait cursor is always
            ' restored.
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    '******************************************************************************
    '* 機能       : 番組欄スクロール
    '* 
    '* 機能説明   : なし
    '* 
    '* 返り値     : なし
    '******************************************************************************
    Private Sub pnl_ProgramMain_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles pnl_ProgramMain.Scroll
        ' Both header picture boxes follow pb_Program's offset, keeping the row header aligned
        ' vertically and the column header horizontally.
        pb_RowHeader.Top = pb_Program.Top
        pb_ColumnHeader.Left = pb_Program.Left
    End Sub

    Private Sub pnl_ProgramMain_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnl_ProgramMain.MouseWheel
        pb_RowHeader.Top = pb_Program.Top
        pb_ColumnHeader.Left = pb_Program.Left
    End Sub

    ''' <summary>
    ''' If inertial scrolling is enabled, a wheel turn cancels any running inertia by stopping
    ''' Timer_Scroll and resetting its counters.
    ''' </summary>
    Private Sub frm_Main_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If cls_Config.chk_Scroll = True And cls_Config.chk_ScrollInertia = True Then
            Flag_MouseDown = False
            Timer_Scroll.Enabled = False
            Timer_Scroll.Interval = 1000
            Distance_Scroll_Point.X = 0
            Distance_Scroll_Point.Y = 0
            Timer_Count = 0
            Timer_Count2 = 10
            Move_Count = 0
        End If

        ' AutoScrollPosition reads negative but is set positive, hence the negation. If it reads
        ' (-200,-300) and Delta is 120, the new value is (200,180), scrolling up 120 pixels.
        pnl_ProgramMain.AutoScrollPosition = New System.Drawing.Point(0 - pnl_ProgramMain.AutoScrollPosition.X, 0 - pnl_ProgramMain.AutoScrollPosition.Y - e.Delta)

        pb_RowHeader.Top = pb_Program.Top
        pb_ColumnHeader.Left = pb_Program.Left
    End Sub

    '******************************************************************************
    '* 機能       : 現在時刻に移動
    '* 
    '* 機能説明   : なし
    '* 
    '* 返り値     : なし
    '******************************************************************************
    Private Sub mnu_Now_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Now.Click
        MoveNow_Click()
    End Sub

    Private Sub btn_MoveNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_MoveNow.Click
        MoveNow_Click()
    End Sub

    ''' <summary>
    ''' The menu item and the toolbar button share this wrapper, which logs any error from
    ''' Now_Focus.
    ''' </summary>
    Private Sub MoveNow_Click()
        Try
            Now_Focus()
        Catch ex As Exception
            Write_Error("MoveNow_Click", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' In day mode, selects the tab for today's broadcast date, then scrolls vertically to a
    ''' position computed by time_cal from the current hour and minute. The horizontal scroll is
    ''' kept.
    ''' </summary>
    Private Sub Now_Focus()
        Dim y As Integer = 0
        Dim Point As Object
        Dim chkDate As String
        Dim j As Integer

        Try
            If tbp_TabPage Is Nothing Then Exit Sub

            If Week_Mode = False Then
                '本日のタブに移動
                chkDate = ""
                ' Tab names are yyMMdd strings. Between 00:00 and 04:59 the previous day's tab is
                ' chosen, the same rule used when passing a date to reservation plugins.
                If Now.Hour >= 0 And Now.Hour <= 4 Then
                    chkDate = Format(Now.AddDays(-1), "yyMMdd")
                Else
                    chkDate = Format(Now, "yyMMdd")
                End If
                If tab_Main.SelectedIndex >= 0 Then
                    If tbp_TabPage(tab_Main.SelectedIndex).Name <> chkDate Then
                        ' The tab is switched only while FormLoad_Flag is False. If no tab name
                        ' matches, the selection stays as it is.
                        If FormLoad_Flag = False Then
                            For j = 0 To tab_Main.TabCount - 1
                                If chkDate = tbp_TabPage(j).Name Then
                                    tab_Main.SelectTab(j)
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
            End If

            y = time_cal(Now.Hour, Now.Minute, -100)

            ' Negating AutoScrollPosition.X keeps the current horizontal position while only Y
            ' changes.
            Point = New System.Drawing.Point(0 - pnl_ProgramMain.AutoScrollPosition.X, y)
            pnl_ProgramMain.AutoScrollPosition = Point

            pb_RowHeader.Top = pb_Program.Top
            pb_ColumnHeader.Left = pb_Program.Left
        Catch ex As Exception
            Write_Error("Now_Focus", ex.Message)
        End Try
    End Sub
End Class
