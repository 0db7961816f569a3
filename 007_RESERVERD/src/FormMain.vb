' A settings dialog that copies values from the shared ClassMain.cls object into its controls on
' load, keeps related controls consistent while the user edits, and copies the control values back
' to ClassMain.cls only when Save passes its checks. Save sets DialogResult to OK and Cancel sets
' it to No, so the caller can tell whether ClassMain.cls was changed. The two end-time check boxes
' exclude each other, and the host-name, extend-time and browser-path inputs are enabled only
' while their option is on. Failing handlers show the exception message and pass it to
' ClassMain.Write_Error. WriteText appends Shift-JIS text to a file under the startup folder.
Imports System.IO

Public Class FormMain

	''' <summary>
	''' フォームロード時イベント
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
		Try

			'viewの全ボタンに設定
			txt_RD_IP.Text = ClassMain.cls.RD_IP
			' NumericUpDown.Value throws if the stored number is outside the control's Minimum and
			' Maximum; the Catch below then stops loading, so the later controls keep their
			' designer values.
			nud_RD_PORT.Value = ClassMain.cls.RD_Port
			nud_ResponsePort.Value = ClassMain.cls.Response_Port
			rbo_HostAuto.Checked = ClassMain.cls.Host_Auto
			rbo_HostSelect.Checked = ClassMain.cls.Host_Select
			txt_ResponseHostName.Text = ClassMain.cls.Response_HostName
			' The enabled state is set directly because rbo_HostSelect_CheckedChanged runs only
			' when Checked actually changes.
			If ClassMain.cls.Host_Select = True Then
				txt_ResponseHostName.Enabled = True
			Else
				txt_ResponseHostName.Enabled = False
			End If
			chk_StartTime1minus.Checked = ClassMain.cls.StartTime1minus
			' If both stored end-time flags are true, the second block wins: checking minus fires
			' its handler, which unchecks plus, whose handler re-enables minus, leaving minus
			' checked and enabled and plus unchecked and disabled.
			If ClassMain.cls.EndTime1plus = True Then
				chk_EndTime1plus.Checked = True
				chk_EndTime1minus.Checked = False
				chk_EndTime1minus.Enabled = False
			End If
			If ClassMain.cls.EndTime1minus = True Then
				chk_EndTime1minus.Checked = True
				chk_EndTime1plus.Checked = False
				chk_EndTime1plus.Enabled = False
			End If
			' When Extend is true, checking the box fires chk_Extend_CheckedChanged, which enables
			' nud_Extend.
			If ClassMain.cls.Extend = True Then
				chk_Extend.Checked = True
			Else
				nud_Extend.Enabled = False
			End If
			' The extend time is loaded even when the spinner is disabled, so the value survives a
			' later Save.
			nud_Extend.Value = ClassMain.cls.Extend_Time
			rbo_BrowserSelect.Checked = ClassMain.cls.Browser_Select
			rbo_BrowserDefault.Checked = ClassMain.cls.Browser_Default
			If ClassMain.cls.Browser_Select = True Then
				txt_BrowserPath.Enabled = True
			Else
				txt_BrowserPath.Enabled = False
			End If
			txt_BrowserPath.Text = ClassMain.cls.Browser_Path
			'アセンブリを取得
			Dim asm As Reflection.Assembly = _
					Reflection.Assembly.GetExecutingAssembly()
			'AssemblyNameオブジェクトを取得
			Dim asmName As Reflection.AssemblyName = asm.GetName()
			'バージョンを表示する
			lbl_Version.Text = "ver." & _
				 asmName.Version.Major & "." & _
				 asmName.Version.Minor & "." & _
				 asmName.Version.Build & "." & _
				 asmName.Version.Revision & vbCrLf


		Catch ex As Exception

			'例外
			MessageBox.Show(ex.Message, "例外エラー発生(Form_Load)", _
							MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
			' The exception is both shown and logged; the form still opens with whatever was
			' loaded before the failure.
			ClassMain.Write_Error("Form_Load", ex.Message)
		End Try
	End Sub
	''' <summary>
	''' ファイルに書き込み
	''' </summary>
	''' <param name="mes">書き込むメッセージ</param>
	''' <param name="FilePath">書き込むファイルパス　exeからの相対パスで書く</param>
	''' <param name="ExistsCheck">事前にファイルが存在するかチェックするか</param>
	''' <param name="ExistsDelete">事前にファイルを削除してから書き込むか</param>
	''' <remarks>文字コードはシフトJIS固定</remarks>
	Private Shared Sub WriteText(ByVal mes As String, ByVal FilePath As String, ByVal ExistsCheck As Boolean, ByVal ExistsDelete As Boolean)
		Try
			' Application.StartupPath has no trailing separator, so FilePath must begin with one,
			' e.g. "\log.txt".
			Dim tempPath As String = Application.StartupPath & FilePath
			'ファイルがなければ
			If ExistsCheck = True Then
				' With ExistsCheck set, a missing file makes the call return without writing, so
				' only files that already exist get appended to.
				If Not System.IO.File.Exists(tempPath) Then
					Exit Sub
				End If
			End If
			' With both flags set, existence is checked first and the file is then deleted, so the
			' write below creates a file holding only mes.
			If ExistsDelete = True Then
				If System.IO.File.Exists(tempPath) Then
					System.IO.File.Delete(tempPath)
				End If
			End If

			' OpenOrCreate does not truncate; together with the seek to the end, each call appends
			' after the existing content.
			Using fs As New FileStream(tempPath, FileMode.OpenOrCreate, FileAccess.ReadWrite)

				'シフトJISでファイル書き込み
				Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift-JIS")

				' Disposing the writer flushes the text and also closes fs before the outer Using
				' ends.
				Using sw As StreamWriter = New StreamWriter(fs, enc)

					'ファイルの末尾へカーソルを移動
					sw.BaseStream.Seek(0, SeekOrigin.End)

					'ファイルへの書き込み処理を行う
					sw.Write(mes)
				End Using
			End Using

		Catch ex As Exception
			' Nothing already written is undone; the error is shown and logged and the call
			' returns.
			MessageBox.Show(ex.Message, "ファイル書き込みエラー", _
				MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
			ClassMain.Write_Error("WriteText", ex.Message)
			Exit Sub
		Finally

		End Try

	End Sub
	''' <summary>
	''' キャンセル時処理
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
		' No, rather than Cancel, is the result the caller sees when settings were not saved.
		Me.DialogResult = System.Windows.Forms.DialogResult.No
		Me.Close()
	End Sub

	''' <summary>
	''' 保存時処理
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
		Try

			' Trim rejects an address of only spaces, but the untrimmed text is what gets stored.
			If txt_RD_IP.Text.Trim() = "" Then
				MessageBox.Show("RDのIPアドレスは必須です", "必須入力", _
					MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
				txt_RD_IP.Focus()
				Exit Sub
			End If
			' A browser path is required only when the user chose to specify a browser.
			If rbo_BrowserSelect.Checked = True AndAlso txt_BrowserPath.Text.Trim() = "" Then
				MessageBox.Show("ブラウザを指定する場合、パスは必須です", "必須入力", _
				MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
				txt_BrowserPath.Focus()
				Exit Sub
			End If
			Me.DialogResult = System.Windows.Forms.DialogResult.OK

			ClassMain.cls.RD_IP = txt_RD_IP.Text
			ClassMain.cls.RD_Port = nud_RD_PORT.Value
			ClassMain.cls.Response_Port = nud_ResponsePort.Value

			' Both radio states are stored as separate flags, which Form_Load later restores one
			' after the other.
			ClassMain.cls.Host_Auto = rbo_HostAuto.Checked
			ClassMain.cls.Host_Select = rbo_HostSelect.Checked
			' The host name is stored even when its text box is disabled, so it is kept for next
			' time.
			ClassMain.cls.Response_HostName = txt_ResponseHostName.Text

			' The paired handlers uncheck the other end-time box whenever one is checked, so at
			' most one of these two flags is saved as true.
			ClassMain.cls.EndTime1plus = chk_EndTime1plus.Checked
			ClassMain.cls.EndTime1minus = chk_EndTime1minus.Checked
			ClassMain.cls.StartTime1minus = chk_StartTime1minus.Checked
			ClassMain.cls.Extend = chk_Extend.Checked
			ClassMain.cls.Extend_Time = nud_Extend.Value

			ClassMain.cls.Browser_Select = rbo_BrowserSelect.Checked
			ClassMain.cls.Browser_Default = rbo_BrowserDefault.Checked
			ClassMain.cls.Browser_Path = txt_BrowserPath.Text
			Me.Close()

		Catch ex As Exception

			'例外
			MessageBox.Show(ex.Message, "例外エラー発生(btn_Save_Click)", _
							MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
			ClassMain.Write_Error("btn_Save_Click", ex.Message)
		End Try
	End Sub

	''' <summary>
	''' チェックボックス
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub chk_EndTime1minus_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_EndTime1minus.CheckedChanged
		' Disabling the partner while this box is checked keeps the two end-time options
		' exclusive; unchecking re-enables it.
		If chk_EndTime1minus.Checked = True Then
			chk_EndTime1plus.Checked = False
			chk_EndTime1plus.Enabled = False
		Else
			chk_EndTime1plus.Enabled = True
		End If
	End Sub

	''' <summary>
	''' チェックボックス
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub chk_EndTime1plus_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_EndTime1plus.CheckedChanged
		If chk_EndTime1plus.Checked = True Then
			chk_EndTime1minus.Checked = False
			chk_EndTime1minus.Enabled = False
		Else
			chk_EndTime1minus.Enabled = True
		End If
	End Sub

	''' <summary>
	''' チェックボックス
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub chk_Extend_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Extend.CheckedChanged
		' The spinner is usable only while extension is turned on.
		If chk_Extend.Checked = True Then
			nud_Extend.Enabled = True
		Else
			nud_Extend.Enabled = False
		End If
	End Sub


	''' <summary>
	''' チェックボックス
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub rbo_HostSelect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbo_HostSelect.CheckedChanged
		' Choosing the other radio button fires this handler with Checked false, so one handler
		' covers both choices.
		If rbo_HostSelect.Checked = True Then
			txt_ResponseHostName.Enabled = True
		Else
			txt_ResponseHostName.Enabled = False

		End If
	End Sub


	''' <summary>
	''' チェックボックス
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub rbo_BrowserSelect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbo_BrowserSelect.CheckedChanged
		' Same pattern as the host choice: the path box is editable only while a specific browser
		' is selected.
		If rbo_BrowserSelect.Checked = True Then
			txt_BrowserPath.Enabled = True
		Else
			txt_BrowserPath.Enabled = False

		End If
	End Sub

	''' <summary>
	''' ブラウザ指定するための参照ボタン
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub btn_Browser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Browser.Click
		Try
			'ファイル選択ダイアログを作成する
			Dim OpenFileDialog1 As New System.Windows.Forms.OpenFileDialog()

			'初期ファイル名と初期フォルダを設定する
			OpenFileDialog1.FileName = ""
			' The dialog starts at the root of drive C: and, with RestoreDirectory, leaves the
			' process current directory unchanged.
			OpenFileDialog1.InitialDirectory = "C:\"
			'ファイルフィルタコンボボックスに表示するテキストを設定する
			'デフォルトは「すべてのファイル(*.*)|*.*」
			OpenFileDialog1.Filter = "EXEファイル(*.exe)|*.exe|すべてのファイル(*.*)|*.*"
			'ファイルフィルタコンボボックスのデフォルトインデックスを設定する
			OpenFileDialog1.FilterIndex = 1
			'ダイアログボックスのタイトルを設定する
			'デフォルトは""
			OpenFileDialog1.Title = "開くブラウザのプログラム(exe)を選択してください"
			'ダイアログボックスを閉じる前に現在のディレクトリを復元するようにする
			OpenFileDialog1.RestoreDirectory = True
			'存在しないファイルが指定されたとき警告を表示する
			'デフォルトはTrue
			OpenFileDialog1.CheckFileExists = True
			'存在しないパスが指定されたとき警告を表示する
			'デフォルトはTrue
			OpenFileDialog1.CheckPathExists = True

			'[開く]ダイアログボックスを表示する
			If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
				'OKボタンがクリックされたとき、
				'選択されたファイル名をテキストボックスに表示する
				txt_BrowserPath.Text = OpenFileDialog1.FileName

			End If

		Catch ex As Exception
			'例外
			MessageBox.Show(ex.Message, "例外エラー発生(btn_Browser_Click)", _
							MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
			' A failure leaves txt_BrowserPath unchanged.
			ClassMain.Write_Error("btn_Browser_Click", ex.Message)
		End Try

	End Sub
End Class
