Public Class FormConfig
    ''' <summary>
    ''' frm_Copy is kept as a field, so the same copy dialog is reused across clicks; btn_Copy_Click
    ''' builds a new one only after the old instance has been disposed.
    ''' </summary>
    Public frm_Copy As New RESERVE_RD_POST.FormCopy()
    ''' <summary>
    ''' ExeFileName is filled in Form_Load from the running executable's name without its extension,
    ''' and btn_Copy_Click uses it as the file pattern, so copying relies on Form_Load having run
    ''' first.
    ''' </summary>
    Public ExeFileName As String = ""
    ''' <summary>
    ''' The trailing backslash lets later code append file names straight onto the assembly
    ''' directory.
    ''' </summary>
    Private PluginFilePath As String = ClassMain.GetAssmblyDirecrtory() & "\"
    ''' <summary>
    ''' This shared Shift-JIS encoding is used when the .menu file is written in btn_Copy_Click.
    ''' </summary>
    Private Shared enc_jis As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift-JIS")

    ''' <summary>
    ''' Form_Load copies the saved values from ClassMain.cls_Config into the controls, then fills
    ''' the plugin list and selects the saved entry. Any exception shows a message box and is
    ''' logged, and controls already set keep their values.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.txt_RD_IP.Text = ClassMain.cls_Config.RD_IP
            Me.txt_RD_PORT.Text = ClassMain.cls_Config.RD_Port
            Me.txt_ID.Text = ClassMain.cls_Config.RD_UserID
            Me.txt_Pass.Text = ClassMain.cls_Config.RD_Password
            ' The text is set while the combo box has no items yet; the loop at the end selects
            ' the matching item once Get_Rec_Plugin has added them.
            Me.cmb_RdConfig.Text = ClassMain.cls_Config.RD_Config
            Me.chk_StartTime1minus.Checked = ClassMain.cls_Config.StartTime1minus

            '-----番組が終了してから予約を入れる場合は終了時刻を1分ひくオプションだった
            '------こつがあるのは終了時刻を1分ひくのと終了時刻を1分加えるのは両立しないため
            If ClassMain.cls_Config.EndTime1plus Then  '-----TRUEなら1足す
                ' Setting Checked here also fires the CheckedChanged handlers below. If both saved
                ' flags are true, the minus block runs last: minus ends up checked, and plus ends
                ' up unchecked and disabled.
                Me.chk_EndTime1plus.Checked = True
                Me.chk_EndTime1minus.Checked = False
                Me.chk_EndTime1minus.Enabled = False
            End If

            If ClassMain.cls_Config.EndTime1minus Then   '-----TRUEなら1ひく
                Me.chk_EndTime1minus.Checked = True
                Me.chk_EndTime1plus.Checked = False
                Me.chk_EndTime1plus.Enabled = False
            End If

            ' The enabled state of the numeric box follows the Extend flag, but its value is
            ' loaded either way, so a disabled box still shows and saves the stored time.
            If ClassMain.cls_Config.Extend Then
                Me.chk_Extend.Checked = True
                Me.nud_Extend.Enabled = True
            Else
                Me.chk_Extend.Checked = False
                Me.nud_Extend.Enabled = False
            End If
            '-----先に延長チェックボックスを反映する-------
            Me.nud_Extend.Value = ClassMain.cls_Config.Extend_Time

            If ClassMain.cls_Config.Reserve_Save Then
                Me.chk_Reserve_Save.Checked = True
            Else
                Me.chk_Reserve_Save.Checked = False
            End If  '-----RD本体の設定-----
            ' A stored RD_Model of 0 selects the first radio button, and any other value selects
            ' the second. Save writes back only 0 or 1.
            If ClassMain.cls_Config.RD_Model = 0 Then
                Me.rbo_RD_Model1.Checked = True
                Me.rbo_RD_Model2.Checked = False
            Else
                Me.rbo_RD_Model1.Checked = False
                Me.rbo_RD_Model2.Checked = True
            End If

            Me.chk_RD_Model3.Checked = ClassMain.cls_Config.RD_Model_EXT
            '-----実行ファイル名-----

            ExeFileName = System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath)
            Me.lbl_ExeName.Text = ExeFileName
            'これを追加することでアセンブリ情報を取得できます。
            Dim asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
            Dim asmName As Reflection.AssemblyName = asm.GetName()

            Me.lbl_Version.Text = "ver." & asmName.Version.Major & "." & asmName.Version.Minor & "." & asmName.Version.Build & "." & asmName.Version.Revision & vbCrLf

            '-----取得プラグインを列挙
            Get_Rec_Plugin()
            ' The first item equal to the saved RD_Config is selected, and Return ends Form_Load
            ' there. If nothing matches, the text set earlier stays in the box.
            For i = 0 To cmb_RdConfig.Items.Count - 1
                If cmb_RdConfig.Items(i) = ClassMain.cls_Config.RD_Config Then
                    cmb_RdConfig.SelectedIndex = i
                    Return
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(Form_Load)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ClassMain.Write_Error("Form_Load", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' WriteText appends mes to Application.StartupPath joined directly to FilePath, so FilePath
    ''' needs its own leading separator. With ExistsCheck, nothing is written when the file is
    ''' missing. With ExistsDelete, an existing file is removed first, so the text starts a fresh
    ''' file.
    ''' </summary>
    Private Shared Sub WriteText(ByVal mes As String, ByVal FilePath As String, _
              ByVal ExistsCheck As Boolean, ByVal ExistsDelete As Boolean)

        Try
            Dim FileDirec As String = Application.StartupPath & FilePath
            If ExistsCheck Then
                If System.IO.File.Exists(FileDirec) = False Then
                    Exit Try
                End If
            End If
            If ExistsDelete Then
                'お次にファイルがあるかチェックする
                If System.IO.File.Exists(FileDirec) Then
                    System.IO.File.Delete(FileDirec)
                End If

            End If
            Dim Enc As System.Text.Encoding
            ' OpenOrCreate keeps the existing content, and the seek to the end makes the write an
            ' append. Without the seek, writing would start at offset 0 and overwrite the first
            ' bytes.
            Using outFs As New System.IO.FileStream( _
                FileDirec, System.IO.FileMode.OpenOrCreate, _
                System.IO.FileAccess.ReadWrite)
                Enc = System.Text.Encoding.GetEncoding("Shift-JIS")

                Using sw As New System.IO.StreamWriter(outFs, Enc)
                    sw.BaseStream.Seek(0, IO.SeekOrigin.End)
                    sw.Write(mes)
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ファイル書き込みエラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ClassMain.Write_Error("WriteText", ex.Message)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Cancel returns DialogResult.No and leaves cls_Config untouched.
    ''' </summary>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
        Me.Close()
    End Sub

    ''' <summary>
    ''' Save validates the IP and port, then writes every control back to cls_Config, and returns OK
    ''' only when all steps succeed. RD_IP is written before the port is checked, so a bad port
    ''' leaves the new IP already stored.
    ''' </summary>
    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        Try
            If Me.txt_RD_IP.Text.Trim = "" Then
                MessageBox.Show("RDのIPアドレスは必須です", "必須入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Me.txt_RD_IP.Focus()
                Exit Sub
            End If
            ClassMain.cls_Config.RD_IP = Me.txt_RD_IP.Text

            ' A blank port or "0" becomes 80, and numeric text is converted. For example, " 8080 "
            ' is trimmed and stored as 8080, while any other text stops the save with the focus on
            ' the port box.
            If Me.txt_RD_PORT.Text.Trim = "" Or Me.txt_RD_PORT.Text.Trim = "0" Then
                ClassMain.cls_Config.RD_Port = 80
            ElseIf IsNumeric(Me.txt_RD_PORT.Text.Trim) = True Then
                ClassMain.cls_Config.RD_Port = CType(Me.txt_RD_PORT.Text.Trim, Integer)
            Else
                MessageBox.Show("RDのポートは半角数字で入力してください", "入力エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Me.txt_RD_PORT.Focus()
                Exit Sub
            End If
            ClassMain.cls_Config.RD_UserID = Me.txt_ID.Text
            ClassMain.cls_Config.RD_Password = Me.txt_Pass.Text
            ClassMain.cls_Config.RD_Config = Me.cmb_RdConfig.Text
            ClassMain.cls_Config.EndTime1plus = Me.chk_EndTime1plus.Checked
            ClassMain.cls_Config.EndTime1minus = Me.chk_EndTime1minus.Checked
            ClassMain.cls_Config.StartTime1minus = Me.chk_StartTime1minus.Checked

            ClassMain.cls_Config.Extend = Me.chk_Extend.Checked
            ClassMain.cls_Config.Extend_Time = Me.nud_Extend.Value
            ClassMain.cls_Config.Reserve_Save = Me.chk_Reserve_Save.Checked
            ' Any state other than the first radio button being checked is stored as model 1.
            If Me.rbo_RD_Model1.Checked = True Then
                ClassMain.cls_Config.RD_Model = 0
            Else
                ClassMain.cls_Config.RD_Model = 1
            End If
            ClassMain.cls_Config.RD_Model_EXT = Me.chk_RD_Model3.Checked
            ClassMain.cls_Config.RD_Config = Me.cmb_RdConfig.Text
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(btn_Save_Click)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ClassMain.Write_Error("btn_Save_Click", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' This handler and the next keep the two end-time options exclusive. Checking one clears and
    ''' disables the other, and unchecking it enables the other again.
    ''' </summary>
    Private Sub chk_EndTime1minus_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_EndTime1minus.CheckedChanged
        If Me.chk_EndTime1minus.Checked Then
            Me.chk_EndTime1plus.Checked = False
            Me.chk_EndTime1plus.Enabled = False
        Else
            Me.chk_EndTime1plus.Enabled = True
        End If
    End Sub

    Private Sub chk_EndTime1plus_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_EndTime1plus.CheckedChanged
        If Me.chk_EndTime1plus.Checked Then
            Me.chk_EndTime1minus.Checked = False
            Me.chk_EndTime1minus.Enabled = False
        Else
            Me.chk_EndTime1minus.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Only the enabled state changes here; the value stays and is still saved by btn_Save_Click.
    ''' </summary>
    Private Sub chk_Extend_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Extend.CheckedChanged
        If Me.chk_Extend.Checked Then
            Me.nud_Extend.Enabled = True
        Else
            Me.nud_Extend.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Every file named ExeFileName.* is copied under the new name with its extension kept. For
    ''' example, with ExeFileName X and new name Y, X.exe becomes Y.exe and X.ini becomes Y.ini. Any
    ''' failure shows a message and is logged, and files already copied stay.
    ''' </summary>
    Private Sub btn_Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Copy.Click
        Dim FileList As New System.Collections.ArrayList
        Dim FileList2 As New System.Collections.ArrayList
        Try
            ' The dialog is rebuilt once it has been disposed, because a disposed form cannot be
            ' shown again.
            If frm_Copy.IsDisposed Then
                frm_Copy = New RESERVE_RD_POST.FormCopy()
            End If
            If frm_Copy.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The search covers only the assembly directory, matching every extension of the
                ' current executable's name.
                Dim files As String() = System.IO.Directory.GetFiles(PluginFilePath, ExeFileName + ".*")
                FileList.AddRange(files)

                '複製する
                For Each Fn As String In FileList
                    ' Each target is the trimmed new name plus the source file's extension. If a
                    ' target exists, the user is asked about that one file, and Cancel skips only
                    ' that copy.
                    If System.IO.File.Exists(PluginFilePath & frm_Copy.txt_FileName.Text.Trim & IO.Path.GetExtension(Fn)) = False Then
                        System.IO.File.Copy(Fn, PluginFilePath & frm_Copy.txt_FileName.Text.Trim & IO.Path.GetExtension(Fn))
                    Else
                        If MessageBox.Show("既にファイルが存在します。" & vbCrLf _
                            & "上書きしてよろしいですか？" & vbCrLf & _
                            PluginFilePath & frm_Copy.txt_FileName.Text.Trim & IO.Path.GetExtension(Fn), _
                        "上書き確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, _
                        MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.OK Then
                            System.IO.File.Copy(Fn, PluginFilePath & frm_Copy.txt_FileName.Text.Trim & _
                                IO.Path.GetExtension(Fn), True)
                        End If
                    End If
                Next
                'メニューファイルがあればそれも追記する
                If frm_Copy.txt_menu.Text.Trim <> "" Then
                    If System.IO.File.Exists(PluginFilePath & frm_Copy.txt_FileName.Text.Trim & ".menu") Then
                        System.IO.File.Delete(PluginFilePath & frm_Copy.txt_FileName.Text.Trim & ".menu")
                    End If
                    Using sw As New System.IO.StreamWriter(PluginFilePath & frm_Copy.txt_FileName.Text.Trim & ".menu", True, enc_jis)
                        sw.WriteLine(frm_Copy.txt_menu.Text.Trim)
                    End Using
                End If
                ' The success message is shown even when some overwrites were declined.
                MessageBox.Show("作成されました。" & vbCrLf & "新しい定義の設定はEpgNavi本体の" & vbCrLf & "設定を閉じて再度開いてください", "完了", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(btn_Copy_Click)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ClassMain.Write_Error("btn_Copy_Click", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Get_Rec_Plugin lists the .exe files in plugin\get_rec under the parent of the assembly
    ''' directory. GetFiles runs before the Try, so a missing directory raises into Form_Load's
    ''' handler. Inside the Try, an error stops the listing silently, and items already added stay.
    ''' </summary>
    Private Sub Get_Rec_Plugin()
        Dim WhereTuner As String = ""
        Dim FileList As System.Collections.ArrayList
        Dim FileVer As System.Diagnostics.FileVersionInfo
        Dim tunermax As Integer = 0
        Dim config As Object
        Dim PluginDirec As String = ""
        FileList = New System.Collections.ArrayList
        PluginDirec = ClassMain.Get_UpDir_Path(ClassMain.GetAssmblyDirecrtory()) & "\plugin\" & "get_rec\"
        Dim files As String() = System.IO.Directory.GetFiles(PluginDirec, "*.exe")
        FileVer = Nothing
        config = False
        Try
            FileList.AddRange(files)
            For Each Fn As String In FileList
                FileVer = System.Diagnostics.FileVersionInfo.GetVersionInfo(Fn)
                ' Only executables whose version-info Comments contain this marker text are
                ' offered, and the name added is the file name without .exe.
                If InStr(FileVer.Comments, "RDシリーズのデータ取得プラグイン") > 0 Then
                    cmb_RdConfig.Items.Add(System.IO.Path.GetFileNameWithoutExtension(Fn))
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

End Class
