' Loads the settings held in cls_Config into the dialog's controls and writes them back when Save
' passes validation. It also lets the user clone the running executable and its companion files
' under a new name. Form_Load fills the controls once. The CheckedChanged handlers then keep the
' two end-time boxes from being checked together, and enable the extend-time spinner only while
' extending is on. Save and Cancel report the outcome through DialogResult, and cls_Config is
' changed here only by Save. btn_Copy_Click uses ExeFileName, which Form_Load must have set first,
' to find the files to copy into PluginFilePath.
Imports RESERVE_RD_CHANGE.ClassMain
Imports System.IO
Imports System.Text

Public Class FormConfig
    ''' <summary>
    ''' Kept as a field so the same copy dialog and its entered text are reused across clicks;
    ''' btn_Copy_Click replaces it only once it has been disposed.
    ''' </summary>
    Public frm_Copy As New FormCopy
    ''' <summary>
    ''' Base name of the running executable, set in Form_Load; btn_Copy_Click builds its file search
    ''' pattern from it.
    ''' </summary>
    Public ExeFileName As String = ""
    ''' <summary>
    ''' Assembly directory with a trailing backslash, so file names can be appended to it directly.
    ''' </summary>
    Private PluginFilePath As String = GetAssmblyDirecrtory() & "\"
    ''' <summary>
    ''' Encoding used when btn_Copy_Click writes the .menu file.
    ''' </summary>
    Private Shared enc_jis As Encoding = Encoding.GetEncoding("Shift-JIS")

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            txt_RD_IP.Text = cls_Config.RD_IP
            txt_RD_PORT.Text = cls_Config.RD_Port
            txt_ID.Text = cls_Config.RD_UserID
            txt_Pass.Text = cls_Config.RD_Password

            chk_StartTime1minus.Checked = cls_Config.StartTime1minus

            ' Setting Checked here also raises the CheckedChanged handlers below, which apply the
            ' same unchecking and disabling to the opposite box.
            If cls_Config.EndTime1plus = True Then
                chk_EndTime1plus.Checked = True
                chk_EndTime1minus.Checked = False
                chk_EndTime1minus.Enabled = False
            End If

            If cls_Config.EndTime1minus = True Then
                chk_EndTime1minus.Checked = True
                chk_EndTime1plus.Checked = False
                chk_EndTime1plus.Enabled = False
            End If

            If cls_Config.Extend = True Then
                chk_Extend.Checked = True
                nud_Extend.Enabled = True
            Else
                chk_Extend.Checked = False
                nud_Extend.Enabled = False
            End If

            ' NumericUpDown.Value throws when Extend_Time lies outside the control's
            ' Minimum..Maximum. The Catch then reports it, and the executable name and version
            ' labels below stay unset.
            nud_Extend.Value = cls_Config.Extend_Time

            If cls_Config.Reserve_Save = True Then
                chk_Reserve_Save.Checked = True
            Else
                chk_Reserve_Save.Checked = False
            End If

            If cls_Config.RD_Model = 0 Then
                rbo_RD_Model1.Checked = True
                rbo_RD_Model2.Checked = False
            Else
                rbo_RD_Model1.Checked = False
                rbo_RD_Model2.Checked = True
            End If

            ExeFileName = IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath)
            lbl_ExeName.Text = ExeFileName

            Dim myAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
            Dim myAsmName As System.Reflection.AssemblyName = myAssembly.GetName()
            lbl_Version.Text = "ver." & myAsmName.Version.Major & "." & myAsmName.Version.Minor & "." & _
                            myAsmName.Version.Build & "." & myAsmName.Version.Revision & vbCrLf

        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(Form_Load)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Write_Error("Form_Load", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Appends mes to a file whose path is Application.StartupPath with FilePath concatenated
    ''' directly, so FilePath needs its own leading separator. With ExistsCheck it writes only to a
    ''' file that already exists. With ExistsDelete it removes the file first, so mes becomes the
    ''' whole content.
    ''' </summary>
    Private Shared Sub WriteText(ByVal mes As String, ByVal FilePath As String, ByVal ExistsCheck As Boolean, ByVal ExistsDelete As Boolean)
        Try
            Dim newpath As String = Application.StartupPath & FilePath

            If ExistsCheck = True Then
                If File.Exists(newpath) = False Then Exit Sub
            End If

            If ExistsDelete = True Then
                If File.Exists(newpath) = True Then File.Delete(newpath)
            End If

            Using fs As New FileStream(newpath, FileMode.OpenOrCreate, FileAccess.ReadWrite)
                Dim enc_jis As Encoding = Encoding.GetEncoding("Shift-JIS")
                Using sw As New StreamWriter(fs, enc_jis)
                    ' OpenOrCreate keeps the existing bytes, and seeking to the end makes the
                    ' write an append rather than an overwrite from the start.
                    sw.BaseStream.Seek(0, SeekOrigin.End)
                    sw.Write(mes)
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ファイル書き込みエラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Write_Error("WriteText", ex.Message)
        Finally
        End Try
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        ' DialogResult.No is what the owner of this dialog sees when nothing was saved.
        Me.DialogResult = DialogResult.No
        Me.Close()
    End Sub

    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        Try
            ' The IP address is the only required field; returning before DialogResult is set
            ' keeps the dialog open.
            If txt_RD_IP.Text.Trim = "" Then
                MessageBox.Show("RDのIPアドレスは必須です", "必須入力", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                txt_RD_IP.Focus()
                Exit Sub
            End If

            ' Because OK is set up front, every early exit below must reset it to None; otherwise
            ' the modal dialog closes as if the settings were saved.
            Me.DialogResult = DialogResult.OK

            cls_Config.RD_IP = txt_RD_IP.Text

            ' Port examples: blank or "0" gives 80, and " 8080 " gives 8080. IsNumeric also
            ' accepts text like "1.5", which CInt rounds to 2. Values too large for Integer make
            ' CInt throw, which lands in the Catch with DialogResult reset to None.
            If txt_RD_PORT.Text.Trim = "" Or txt_RD_PORT.Text.Trim = "0" Then
                cls_Config.RD_Port = 80
            ElseIf IsNumeric(txt_RD_PORT.Text.Trim) = True Then
                cls_Config.RD_Port = CInt(txt_RD_PORT.Text.Trim)
            Else
                ' RD_IP has already been written to cls_Config when this branch returns.
                Me.DialogResult = DialogResult.None
                MessageBox.Show("RDのポートは半角数字で入力してください", "入力エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                txt_RD_PORT.Focus()
                Exit Sub
            End If

            cls_Config.RD_UserID = txt_ID.Text
            cls_Config.RD_Password = txt_Pass.Text
            cls_Config.EndTime1plus = chk_EndTime1plus.Checked
            cls_Config.EndTime1minus = chk_EndTime1minus.Checked
            cls_Config.StartTime1minus = chk_StartTime1minus.Checked
            cls_Config.Extend = chk_Extend.Checked
            cls_Config.Extend_Time = nud_Extend.Value
            cls_Config.Reserve_Save = chk_Reserve_Save.Checked

            ' RD_Model stores 0 for the first radio button and 1 otherwise, matching Form_Load,
            ' where 0 selects the first button and any other value selects the second.
            If rbo_RD_Model1.Checked = True Then
                cls_Config.RD_Model = 0
            Else
                cls_Config.RD_Model = 1
            End If

            Me.Close()

        Catch ex As Exception
            Me.DialogResult = DialogResult.None
            MessageBox.Show(ex.Message, "例外エラー発生(btn_Save_Click)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Write_Error("btn_Save_Click", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checking either end-time box clears and disables the other, and unchecking re-enables it, so
    ''' at most one of the pair is on through these handlers.
    ''' </summary>
    Private Sub chk_EndTime1minus_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_EndTime1minus.CheckedChanged
        If chk_EndTime1minus.Checked = True Then
            chk_EndTime1plus.Checked = False
            chk_EndTime1plus.Enabled = False
        Else
            chk_EndTime1plus.Enabled = True
        End If
    End Sub

    Private Sub chk_EndTime1plus_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_EndTime1plus.CheckedChanged
        If chk_EndTime1plus.Checked = True Then
            chk_EndTime1minus.Checked = False
            chk_EndTime1minus.Enabled = False
        Else
            chk_EndTime1minus.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The spinner's value is kept while disabled and is still saved by btn_Save_Click.
    ''' </summary>
    Private Sub chk_Extend_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Extend.CheckedChanged
        If chk_Extend.Checked = True Then
            nud_Extend.Enabled = True
        Else
            nud_Extend.Enabled = False
        End If
    End Sub

    Private Sub btn_Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Copy.Click
        Dim ExeFiles As New ArrayList
        Dim ResultFiles As New ArrayList

        Try
            ' A form closed after ShowDialog is hidden rather than disposed, so the existing
            ' instance is normally reused; a new one is created only if it has been disposed.
            If frm_Copy.IsDisposed Then frm_Copy = New FormCopy

            If frm_Copy.ShowDialog = DialogResult.OK Then

                ' Example: with ExeFileName "abc", files such as abc.exe and abc.ini in
                ' PluginFilePath are each copied under the new name with the same extension,
                ' giving new.exe and new.ini.
                Dim strExeFiles As String() = Directory.GetFiles(PluginFilePath, ExeFileName & ".*")
                ExeFiles.AddRange(strExeFiles)

                For Each ExeFile As String In ExeFiles

                    If File.Exists(PluginFilePath & frm_Copy.txt_FileName.Text.Trim & Path.GetExtension(ExeFile)) = False Then
                        File.Copy(ExeFile, PluginFilePath & frm_Copy.txt_FileName.Text.Trim & Path.GetExtension(ExeFile))
                    Else
                        ' Choosing Cancel in the overwrite prompt skips only that file, and the
                        ' loop continues with the rest.
                        If MessageBox.Show("既にファイルが存在します。" & vbCrLf & "上書きしてよろしいですか？" & vbCrLf & PluginFilePath & frm_Copy.txt_FileName.Text.Trim & Path.GetExtension(ExeFile), "上書き確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.OK Then
                            File.Copy(ExeFile, PluginFilePath & frm_Copy.txt_FileName.Text.Trim & Path.GetExtension(ExeFile), True)
                        End If
                    End If

                Next

                ' A blank menu text leaves alone any .menu file copied by the loop. Otherwise the
                ' new name's .menu file is deleted and rewritten, so the writer's append flag
                ' always starts from an empty file.
                If frm_Copy.txt_menu.Text.Trim <> "" Then

                    If File.Exists(PluginFilePath & frm_Copy.txt_FileName.Text.Trim & ".menu") Then
                        File.Delete(PluginFilePath & frm_Copy.txt_FileName.Text.Trim & ".menu")
                    End If
                    Using sw As New StreamWriter(PluginFilePath & frm_Copy.txt_FileName.Text.Trim & ".menu", True, enc_jis)
                        sw.WriteLine(frm_Copy.txt_menu.Text.Trim)
                    End Using
                End If

                ' This message appears whenever the copy dialog returned OK, even if some
                ' overwrites were declined.
                MessageBox.Show("作成されました。" & vbCrLf & "新しい定義の設定はEpgNavi本体の" & vbCrLf & "設定を閉じて再度開いてください", "完了", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(btn_Copy_Click)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Write_Error("btn_Copy_Click", ex.Message)
        End Try
    End Sub
End Class
