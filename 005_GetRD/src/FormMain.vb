' A settings dialog for connection details, model flags and a display colour, which also maps
' channels. On load it reads a "name=value" conversion file into the shared hashtable, keyed by
' the right-hand side. It then fills the grid from the user channel file in the parent folder,
' looking up each row's column 0 in that table to fill column 2. On OK it writes the settings back
' to cls_Config and rewrites the conversion file as "column 2 = column 0", so the next load
' rebuilds the same mapping. Other buttons copy sets of definition files under the executable's
' base name or a new one, start ClassMain.Get_RD and check a host.
Imports System.Text
Imports System.IO

Partial Public Class FormMain

    ''' <summary>
    ''' These dialogs are held in fields so that repeated clicks reuse one instance; the button
    ''' handlers create a new one only after the old one has been disposed.
    ''' </summary>
    Public frm_Def As New FormDef()
    Public frm_Copy As New FormCopy()

    ''' <summary>定義ファイルのファイル名</summary>
    Public ExeFileName As String = ""
    ''' <summary>iniファイルを配置したフォルダ</summary>
    Private PluginFilePath As String = GetAssmblyDirecrtory() & "\"

    ''' <summary>
    ''' Maps the trimmed right-hand side of each conversion line to its trimmed left-hand side.
    ''' Because it is Shared, it outlives the form and is cleared only when a conversion file is
    ''' actually found on load.
    ''' </summary>
    Private Shared hash_Channel As New Hashtable()

    ' ネットdeナビのデータを読み込むとき
    Private Shared enc_jis As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift-JIS")

    ''' <summary>プラグインのロード処理</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MainForm_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' Any exception here stops the load partway, so the controls and grid after the failing
        ' step stay unfilled; the only sign of it is the message box.
        Try
            '小数点入力時のエラー対応
            System.Windows.Forms.Application.CurrentCulture = System.Globalization.CultureInfo.InvariantCulture
            'コントロールへ値セット
            txt_IP.Text = cls_Config.RD_IP
            nud_Port.Value = cls_Config.RD_Port
            txt_ID.Text = cls_Config.RD_UserID
            txt_Pass.Text = cls_Config.RD_Password
            ' アプリケーションクラスの作成 
            Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
            Dim an As System.Reflection.AssemblyName = asm.GetName()
            lbl_Version.Text = "ver." & an.Version.Major & "." & an.Version.Minor & "." & an.Version.Build & "." & an.Version.Revision & vbNewLine
            cmb_Model.SelectedIndex = cls_Config.RD_Model
            chk_RD_Model3.Checked = cls_Config.RD_Model_EXT
            chk_OverX9.Checked = cls_Config.RD_Model_OverX9

            ' For a String, "= Nothing" in VB is true for both Nothing and "", so a missing or
            ' empty saved colour falls back to "FF0000".
            If cls_Config.RD_Color = Nothing Then
                cls_Config.RD_Color = "FF0000"
            End If
            pnl_Color.BackColor = Get_Color(cls_Config.RD_Color, Color.Red)
            ' The text is rebuilt from the panel's colour rather than copied from the config, so
            ' the box shows the colour that was actually applied.
            txt_Color.Text = Get_ColorStr(pnl_Color.BackColor)

            ExeFileName = System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath)
            lbl_ExeName.Text = ExeFileName
            'バージョンの表示
            Select Case ClassMain.Read_Version()
                Case 0
                    lbl_NetdenaviVersion.Text = "Ver.1系"
                Case 1
                    lbl_NetdenaviVersion.Text = "Ver.2系"
                Case 2
                    lbl_NetdenaviVersion.Text = "Ver.2系(X9以上)"
            End Select

            'チャンネル変換ファイル読み込み
            Dim strChannel_Path As String = GetAssmblyDirecrtory() & "\" & System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".ChannelConvert"

            ''チャンネル設定の変換用データ
            Dim strLine As String = ""

            ' If the file is absent, the shared table is not cleared and keeps whatever an earlier
            ' load put in it; the grid lookups below then use that.
            If System.IO.File.Exists(strChannel_Path) Then
                Using cls_FS = New FileStream(strChannel_Path, FileMode.Open, FileAccess.Read)
                    Using cls_SR = New StreamReader(cls_FS, enc_jis)
                        hash_Channel.Clear()
                        Do Until cls_SR.EndOfStream
                            strLine = cls_SR.ReadLine()
                            ' Lines without "=" are skipped. Only the first two pieces count, so "
                            ' A = 101 " gives key "101" and value "A", while "A=101=x" also gives
                            ' key "101".
                            If InStr(strLine, "=") > 0 Then
                                '値の重複チェック(キーが重複してるとエラーになる)
                                If hash_Channel(strLine.Split("=")(1).Trim) Is Nothing Then
                                    hash_Channel.Add(strLine.Split("=")(1).Trim, strLine.Split("=")(0).Trim)
                                End If
                            End If
                            strLine = ""
                        Loop
                    End Using
                End Using
            End If

            'EpgNavi側でスキャンしたデータがないとエラー
            If System.IO.File.Exists(ClassMain.Get_UpDir_Path(GetAssmblyDirecrtory()) & "\user_channel.dat") = False Then
                MessageBox.Show("ユーザーチャンネルデータが存在しませんでした。" & vbNewLine &
                                "まずEpgNavi側で設定してください", "Get_RdStyle", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' This counts only accepted lines, so it tracks the index of the row that Rows.Add has
            ' just appended.
            Dim intCount As Integer = 0            ' dgvの行の番号

            ' Code page 932 is the same Shift-JIS encoding that enc_jis uses for the conversion
            ' file.
            Using cls_SR As New StreamReader(ClassMain.Get_UpDir_Path(GetAssmblyDirecrtory()) & "\user_channel.dat", System.Text.Encoding.GetEncoding(932))
                While cls_SR.Peek() > -1

                    Dim strList() As String = cls_SR.ReadLine.Split(",")

                    ' A line needs at least 8 comma-separated fields; only fields 4 and 6 are
                    ' used. Field 4 is both shown and used as the lookup key, and a key with no
                    ' entry makes the Hashtable indexer return Nothing, so column 2 stays empty.
                    If strList.Length > 7 Then
                        dgv_ChannelMap.Rows.Add(1)
                        dgv_ChannelMap.Rows(intCount).Cells(0).Value = strList(4)
                        dgv_ChannelMap.Rows(intCount).Cells(1).Value = strList(6)
                        dgv_ChannelMap.Rows(intCount).Cells(2).Value = hash_Channel(strList(4))
                        intCount += 1
                    End If
                End While
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(Form_Load)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Try
            Dim strChannel As String = ""

            ' A blank or whitespace-only IP is the only input that blocks saving; the focus moves
            ' back to that box.
            If txt_IP.Text.Trim = "" Then
                MessageBox.Show("RDのIPアドレスは必須です", "必須入力", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                txt_IP.Focus()
                Exit Sub
            End If

            cls_Config.RD_IP = txt_IP.Text
            cls_Config.RD_Port = nud_Port.Value
            cls_Config.RD_UserID = txt_ID.Text
            cls_Config.RD_Password = txt_Pass.Text
            ' Unlike btn_GetData, the model saved here comes from Read_Version, not from the combo
            ' box selection.
            cls_Config.RD_Model = ClassMain.Read_Version() ' 機種の設定
            cls_Config.RD_Model_EXT = chk_RD_Model3.Checked
            cls_Config.RD_Model_OverX9 = chk_OverX9.Checked
            cls_Config.RD_Color = Get_ColorStr(pnl_Color.BackColor)

            ' The old file is deleted first, so the append-mode writer below starts with an empty
            ' file and the write replaces the contents.
            If System.IO.File.Exists(GetAssmblyDirecrtory() & "\" & System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".ChannelConvert") Then
                System.IO.File.Delete(GetAssmblyDirecrtory() & "\" & System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".ChannelConvert")
            End If

            If dgv_ChannelMap.Rows.Count > 0 Then
                For i As Integer = 0 To dgv_ChannelMap.Rows.Count - 1 Step 1
                    ' Rows whose column 2 is empty are left out, so those channels have no mapping
                    ' after the next load. For example, a row with "101" in column 0 and "A" in
                    ' column 2 is written as "A=101", and it reloads as key "101" with value "A".
                    If Not dgv_ChannelMap.Rows(i).Cells(2).Value Is Nothing Then
                        strChannel = strChannel & dgv_ChannelMap.Rows(i).Cells(2).Value & "=" & dgv_ChannelMap.Rows(i).Cells(0).Value.ToString.Trim & vbNewLine
                    End If
                Next
            End If
            Using sw = New StreamWriter(GetAssmblyDirecrtory() & "\" & System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".ChannelConvert", True, System.Text.Encoding.GetEncoding(932))
                sw.Write(strChannel)
            End Using
            ' The caller tells a save apart from a cancel by OK; btn_Cancel returns No rather than
            ' Cancel.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(btn_Save_Click)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.No
        Me.Close()
    End Sub

    ''' <summary>
    ''' The current control values go into cls_Config before Get_RD runs, without the IP check that
    ''' btn_OK makes, and here the model is taken from the combo box.
    ''' </summary>
    Private Sub btn_GetData_Click(sender As System.Object, e As System.EventArgs) Handles btn_GetData.Click
        cls_Config.RD_IP = txt_IP.Text
        cls_Config.RD_Port = nud_Port.Value
        cls_Config.RD_UserID = txt_ID.Text
        cls_Config.RD_Password = txt_Pass.Text
        cls_Config.RD_Model = cmb_Model.SelectedIndex
        cls_Config.RD_Model_EXT = chk_RD_Model3.Checked
        cls_Config.RD_Model_OverX9 = chk_OverX9.Checked
        cls_Config.RD_Color = Get_ColorStr(pnl_Color.BackColor)

        ' When checked, log.txt is opened or created and nothing is written; OpenOrCreate does not
        ' truncate, so an existing log keeps its contents. When unchecked, the file is removed.
        If chk_GetData.Checked = True Then
            'ログファイル作成
            Using cls_log As FileStream = New FileStream(GetAssmblyDirecrtory() & "\" & "log.txt", FileMode.OpenOrCreate, FileAccess.ReadWrite)
                Using cls_SW As StreamWriter = New StreamWriter(cls_log, System.Text.Encoding.GetEncoding("Shift-JIS"))
                End Using
            End Using
        Else
            If System.IO.File.Exists(GetAssmblyDirecrtory() & "\" & "log.txt") Then
                System.IO.File.Delete(GetAssmblyDirecrtory() & "\" & "log.txt")
            End If
        End If

        ' Get_RD runs on the UI thread, so the completion message appears only after it returns.
        ' This handler has no Try block, so anything Get_RD throws is not caught here.
        ClassMain.Get_RD()
        MessageBox.Show("完了しました", "完了", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
    End Sub

    Private Sub btn_Color_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Color.Click
        ' The dialog opens on the panel's current colour, and a fixed set of custom swatches is
        ' preloaded.
        Dim cd = New ColorDialog() With {.Color = pnl_Color.BackColor, .AllowFullOpen = True, .SolidColorOnly = False}
        cd.CustomColors = (New System.Int32() {51, 102, 153, 204, 13056, 13107, 13158, 13209, 13260, 26112, 26163, 26214, 26265, 26316, 39168, 39219})
        If cd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txt_Color.Text = Get_ColorStr(cd.Color)
            pnl_Color.BackColor = cd.Color
        End If
    End Sub

    ''' <summary>
    ''' Empty text leaves the panel unchanged. Invalid text is reset to "FF0000" and the focus
    ''' returns to the box, but the panel keeps its old colour until the text validates again.
    ''' </summary>
    Private Sub txt_Color_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Color.Validated
        If txt_Color.Text <> "" Then
            'テキストボックスから値がフォーカス離脱したとき、妥当でないならエラー
            If Check_Color(txt_Color.Text) = False Then
                MessageBox.Show("色指定が正しくありません", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

                ' フォーカスを当てる
                txt_Color.Text = "FF0000"
                txt_Color.Focus()
                Exit Sub
            End If

            pnl_Color.BackColor = Get_Color(txt_Color.Text, Color.Red)
        End If
    End Sub

    ''' <summary>
    ''' Every file in the subfolder named by the chosen combo entry is copied into the plugin folder
    ''' as the executable's base name plus that file's extension, e.g. "x.ini" becomes ExeFileName
    ''' &amp; ".ini". Two source files with the same extension therefore share one target, so the
    ''' second triggers the overwrite prompt.
    ''' </summary>
    Private Sub btn_Def_Click(sender As System.Object, e As System.EventArgs) Handles btn_Def.Click
        Dim strFiles As New ArrayList()         ' 定義ファイルリスト取得用
        Try
            If frm_Def.IsDisposed Then
                frm_Def = New FormDef()
            End If
            If frm_Def.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim files As String() = System.IO.Directory.GetFiles(PluginFilePath & frm_Def.cmb_RD.Text & "\", "*.*")
                strFiles.AddRange(files)

                ' 定義ファイルのコピー
                For Each f As String In strFiles
                    If File.Exists(PluginFilePath & ExeFileName & IO.Path.GetExtension(f)) = False Then
                        'まだインストールされてないなら警告無しでコピー
                        File.Copy(f, PluginFilePath & ExeFileName & IO.Path.GetExtension(f))
                    Else
                        Dim result = MessageBox.Show("既にファイルが存在します。" & vbNewLine & "上書きしてよろしいですか？" & vbNewLine & PluginFilePath & ExeFileName & IO.Path.GetExtension(f),
                                                         "上書き確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        If result = Windows.Forms.DialogResult.OK Then
                            '確認でOKなら上書き
                            File.Copy(f, PluginFilePath & ExeFileName & IO.Path.GetExtension(f), True)
                        End If
                    End If
                Next

                ' This message appears even if every overwrite was declined.
                MessageBox.Show("コピーしました。", "完了", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                'バージョンの表示
                Select Case ClassMain.Read_Version()
                    Case 0
                        lbl_NetdenaviVersion.Text = "Ver.1系"
                    Case 1
                        lbl_NetdenaviVersion.Text = "Ver.2系"
                    Case 2
                        lbl_NetdenaviVersion.Text = "Ver.2系(X9以上)"
                End Select

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(btn_Def_Click)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Every file named with the executable's base name is copied under the base name typed into
    ''' the dialog, keeping each extension. Existing targets are overwritten only after OK in the
    ''' prompt.
    ''' </summary>
    Private Sub btn_Copy_Click(sender As System.Object, e As System.EventArgs) Handles btn_Copy.Click
        Dim strFiles As New ArrayList()         ' 定義ファイルリスト取得用
        Dim strList As New ArrayList()          ' 定義ファイル情報をコピーする際のリスト
        Try
            If frm_Copy.IsDisposed Then
                frm_Copy = New FormCopy()
            End If
            If frm_Copy.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' インストールフォルダーにある定義ファイル全てをコピーする
                Dim files As String() = System.IO.Directory.GetFiles(PluginFilePath, ExeFileName & ".*")
                strFiles.AddRange(files)

                ' 定義ファイルのコピー
                For Each f As String In strFiles
                    If File.Exists(PluginFilePath & frm_Copy.txt_FileName.Text.Trim & IO.Path.GetExtension(f)) = False Then
                        'まだ存在しないなら警告無しでコピー
                        File.Copy(f, PluginFilePath & frm_Copy.txt_FileName.Text.Trim & IO.Path.GetExtension(f))
                    Else
                        Dim result = MessageBox.Show("既にファイルが存在します。" & vbNewLine & "上書きしてよろしいですか？" & vbNewLine & PluginFilePath & frm_Copy.txt_FileName.Text.Trim & IO.Path.GetExtension(f),
                                                         "上書き確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        If result = Windows.Forms.DialogResult.OK Then
                            '確認でOKなら上書き
                            File.Copy(f, PluginFilePath & frm_Copy.txt_FileName.Text.Trim & IO.Path.GetExtension(f), True)
                        End If
                    End If
                Next

                ' A non-empty menu text replaces any ".menu" file for the new name, including one
                ' just copied in the loop above. Deleting first and then writing in append mode
                ' leaves a file holding that single line.
                If frm_Copy.txt_menu.Text.Trim <> "" Then
                    If System.IO.File.Exists(PluginFilePath & frm_Copy.txt_FileName.Text.Trim & ".menu") Then
                        System.IO.File.Delete(PluginFilePath & frm_Copy.txt_FileName.Text.Trim & ".menu")
                    End If

                    Using sw = New StreamWriter(PluginFilePath & frm_Copy.txt_FileName.Text.Trim & ".menu", True, enc_jis)
                        sw.WriteLine(frm_Copy.txt_menu.Text.Trim)
                    End Using
                End If

                MessageBox.Show("作成されました。" & vbNewLine & "新しい定義の設定はEpgNavi本体の" & vbNewLine & "設定を閉じて再度開いてください",
                            "完了", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(btn_Copy_Click)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' The label shows strHost as it stands after Get_IPAddress returns True, and "NG!" when it
    ''' returns False.
    ''' </summary>
    Private Sub btn_CheckHost_Click(sender As System.Object, e As System.EventArgs) Handles btn_CheckHost.Click
        Dim strHost As String = txt_IP.Text.Trim

        If Get_IPAddress(strHost) Then
            lbl_CheckHost.Text = strHost
        Else
            lbl_CheckHost.Text = "NG!"
        End If
    End Sub

End Class
