' A settings dialog that copies values from the shared ClassMain.cls object into its controls when
' it opens, and writes them back only when Save passes validation. The CheckedChanged handlers
' keep dependent controls consistent: the two end-time boxes exclude each other, the extend box
' enables the numeric field, and the program-path option enables the path text box.
' check_FolderPath gives the save directory a trailing backslash both after browsing and on save.
' Cancel closes with DialogResult.No and a successful Save with OK.
Imports System.IO
Imports System.Text

Public Class FormMain

#Region "フォームLoad"
    ''' <summary>
    ''' Because the handlers are wired through Handles, setting Checked here also fires them, so the
    ''' enable/disable rules apply during load. Any exception stops the copy partway and is reported
    ''' in a message box, leaving the remaining controls at their designer defaults.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            Me.txt_FileSaveDir.Text = ClassMain.cls.FileSave_Dir
            Me.txt_FileExtention.Text = ClassMain.cls.File_Extention

            If ClassMain.cls.Run_Now Then
                Me.chk_Run.Checked = True
            Else
                Me.chk_Run.Checked = False
            End If

            If ClassMain.cls.Run_Program1 Then
                Me.rbo_ProgramDefault.Checked = True
                Me.rbo_ProgramPath.Checked = False
            Else
                Me.rbo_ProgramDefault.Checked = False
                Me.rbo_ProgramPath.Checked = True
            End If
            Me.txt_ProgramPath.Text = ClassMain.cls.Run_Program_Path
            If ClassMain.cls.Run_FileDel Then
                Me.chk_FileDelete.Checked = True
            Else
                Me.chk_FileDelete.Checked = False
            End If


            Me.chk_StartTime1minus.Checked = ClassMain.cls.StartTime1minus

            If ClassMain.cls.EndTime1plus Then
                Me.chk_EndTime1plus.Checked = True
                Me.chk_EndTime1minus.Checked = False
                Me.chk_EndTime1minus.Enabled = False
            End If

            ' If both end-time flags are stored as true, this block runs last and its handler
            ' chain leaves only the minus box checked, with the plus box disabled.
            If ClassMain.cls.EndTime1minus Then
                Me.chk_EndTime1minus.Checked = True
                Me.chk_EndTime1plus.Checked = False
                Me.chk_EndTime1plus.Enabled = False
            End If

            If ClassMain.cls.Extend Then
                Me.chk_Extend.Checked = True
            Else
                Me.nud_Extend.Enabled = False
            End If

            ' The value is loaded even when the field is disabled. A stored value outside the
            ' control's Minimum/Maximum throws, and the exception is caught below.
            Me.nud_Extend.Value = ClassMain.cls.Extend_Time


            'バージョンの取得と、ラベルへセット
            Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
            Dim name As System.Reflection.AssemblyName = asm.GetName()
            ' Shows all four version parts, for example ver.1.2.0.0.
            Me.lbl_Version.Text = "ver." & name.Version.Major & "." & name.Version.Minor & "." & name.Version.Build & "." & name.Version.Revision & vbCrLf


        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(Form_Load)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
#End Region

#Region "ファイル書き込み処理"

    ''' <summary>
    ''' FilePath is appended directly to the startup folder, so it must begin with a path separator.
    ''' ExistsCheck true writes only to a file that already exists. ExistsDelete true starts the
    ''' file over. With both false, text is appended to the file, which is created if absent.
    ''' </summary>
    Private Shared Sub WriteText(ByVal mes As String, ByVal FilePath As String, ByVal ExistsCheck As Boolean, ByVal ExistsDelete As Boolean)
        Try
            Dim AppPath As String = Application.StartupPath & FilePath

            '存在しない場合は終了
            If ExistsCheck = True AndAlso Not File.Exists(AppPath) Then
                Exit Sub
            End If
            '追記する場合は削除
            If ExistsDelete = True AndAlso File.Exists(AppPath) Then
                File.Delete(AppPath)
            End If

            ' OpenOrCreate followed by a seek to the end makes each write an append rather than an
            ' overwrite of the start of the file.
            Using fs As New FileStream(AppPath, FileMode.OpenOrCreate, FileAccess.ReadWrite)
                Dim sjisEnc As Encoding = Encoding.GetEncoding("Shift-JIS")
                Using sw As New StreamWriter(fs, sjisEnc)
                    'ファイルの末尾に移動
                    sw.BaseStream.Seek(0, SeekOrigin.End)
                    sw.Write(mes)
                End Using
            End Using
        Catch ex As Exception
            ' Write failures are shown to the user and not passed back to the caller.
            MessageBox.Show(ex.Message, "ファイル書き込みエラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
        End Try
    End Sub

#End Region

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each validation failure exits before DialogResult is set, so the dialog stays open with
    ''' focus on the field to correct.
    ''' </summary>
    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click

        Try
            If Me.txt_FileExtention.Text.Trim = "" Then
                MessageBox.Show("iEPGファイルの拡張子は必須です", "必須入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Me.txt_FileExtention.Focus()
                Exit Sub
            ElseIf Me.rbo_ProgramPath.Checked AndAlso Me.txt_ProgramPath.Text.Trim = "" Then
                MessageBox.Show("プログラムを指定する場合、パスは必須です", "必須入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Me.txt_ProgramPath.Focus()
                Exit Sub
            End If

            Me.DialogResult = Windows.Forms.DialogResult.OK


            ' An empty folder stays empty. Any other path is stored with a trailing backslash.
            ClassMain.cls.FileSave_Dir = check_FolderPath(Me.txt_FileSaveDir.Text.Trim)
            ClassMain.cls.File_Extention = Me.txt_FileExtention.Text.Trim

            If Me.chk_Run.Checked Then
                ClassMain.cls.Run_Now = True
            Else
                ClassMain.cls.Run_Now = False
            End If

            ' Run_Program1 and Run_Program2 are always saved as opposites, which mirrors the two
            ' radio buttons.
            If Me.rbo_ProgramDefault.Checked Then
                ClassMain.cls.Run_Program1 = True
                ClassMain.cls.Run_Program2 = False
            Else
                ClassMain.cls.Run_Program1 = False
                ClassMain.cls.Run_Program2 = True
            End If
            ClassMain.cls.Run_Program_Path = Me.txt_ProgramPath.Text.Trim

            If Me.chk_FileDelete.Checked Then
                ClassMain.cls.Run_FileDel = True
            Else
                ClassMain.cls.Run_FileDel = False
            End If

            ClassMain.cls.EndTime1plus = Me.chk_EndTime1plus.Checked
            ClassMain.cls.EndTime1minus = Me.chk_EndTime1minus.Checked
            ClassMain.cls.StartTime1minus = Me.chk_StartTime1minus.Checked

            ClassMain.cls.Extend = Me.chk_Extend.Checked
            ' Extend_Time is saved even when the extend box is unchecked, so the number is kept
            ' for next time.
            ClassMain.cls.Extend_Time = Me.nud_Extend.Value

            Me.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(btn_Save_Click)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' This handler and its partner let at most one end-time adjustment be checked. Unchecking one
    ''' re-enables the other.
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

    Private Sub chk_Extend_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Extend.CheckedChanged
        If Me.chk_Extend.Checked Then
            Me.nud_Extend.Enabled = True
        Else
            Me.nud_Extend.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Only this radio button's change is handled. Selecting the default option unchecks this one,
    ''' so the same event also covers disabling the path box.
    ''' </summary>
    Private Sub rbo_BrowserSelect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbo_ProgramPath.CheckedChanged
        If Me.rbo_ProgramPath.Checked Then
            Me.txt_ProgramPath.Enabled = True
        Else
            Me.txt_ProgramPath.Enabled = False
        End If

    End Sub

    Private Sub btn_ProgramPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ProgramPath.Click

        Try
            Dim fDialog As New OpenFileDialog()
            '空白または存在しないファイル名が指定されたとき警告を表示する
            fDialog.FileName = ""
            fDialog.InitialDirectory = "C:\"
            fDialog.Filter = "EXEファイル(*.exe)|*.exe|すべてのファイル(*.*)|*.*"
            fDialog.FilterIndex = 1
            fDialog.Title = "開くブラウザのプログラム(exe)を選択してください"
            fDialog.RestoreDirectory = True
            ' The dialog rejects names of files or folders that do not exist, so only an existing
            ' file path reaches the text box.
            fDialog.CheckFileExists = True
            fDialog.CheckPathExists = True

            If fDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Me.txt_ProgramPath.Text = fDialog.FileName
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(btn_Browser_Click)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Any exception from the folder dialog is caught with no message, and the text box keeps its
    ''' previous value.
    ''' </summary>
    Private Sub btn_FileSaveDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_FileSaveDir.Click

        Try

            Dim fbDialog As FolderBrowserDialog = New FolderBrowserDialog

            'ダイアログの説明
            fbDialog.Description = "フォルダを指定してください。"

            'Rootとね(初期位置はデスクトップ)
            fbDialog.RootFolder = Environment.SpecialFolder.Desktop

            'パスを設定
            fbDialog.SelectedPath = "C:\"

            '新しいフォルダの作成ボタンの表示(ボタンを表示)
            fbDialog.ShowNewFolderButton = True

            If fbDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Me.txt_FileSaveDir.Text = check_FolderPath(fbDialog.SelectedPath)
            End If


        Catch ex As Exception
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' For example, "C:\Rec" becomes "C:\Rec\", while "C:\Rec\" and "" come back unchanged. A path
    ''' ending in a double quote is also returned as is.
    ''' </summary>
    Private Function check_FolderPath(ByVal strPath As String) As String

        Dim strRtn As String = ""

        'パスの確認
        If Not strPath = "" Then
            If Strings.Right(strPath, 1) = """" Or Strings.Right(strPath, 1) = "\" Then '最後の文字が"\"の場合
                strRtn = strPath
            Else
                strRtn = strPath & "\"
            End If
        End If

        Return strRtn

    End Function



End Class
