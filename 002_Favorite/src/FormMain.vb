' A Windows Forms dialog for editing one entry: a start time, an end time, a set of weekday boxes
' used when weekly mode is chosen, a colour and a memo. Save checks the inputs and closes with OK,
' and Cancel closes with No, so the caller decides what to do by reading DialogResult after the
' dialog returns. The colour text box and the preview panel are kept in step through ClassMain's
' colour helpers. The form also shows the assembly version on load, can run a web search on the
' selected memo text, and has shared helpers for writing text to a file beside the executable.
Imports System
Imports System.Text
Imports System.IO
Imports System.Reflection

Public Class FormMain

    ''' <summary>
    ''' フォームロード
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
            Dim n As System.Reflection.AssemblyName = asm.GetName()
            lbl_Version.Text = "ver." & n.Version.Major & "." & n.Version.Minor & "." & n.Version.Build & "." & n.Version.Revision & vbCrLf

        Catch ex As Exception
            ' A failure here only shows a message; the form still opens.
            MessageBox.Show(ex.Message, "例外エラー発生(Form_Load)", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' ファイル書き込み
    ''' </summary>
    ''' <param name="mes">書き込み文字列</param>
    ''' <remarks></remarks>
    Private Shared Sub WriteText(ByVal mes As String, ByVal FilePath As String, ByVal ExistsCheck As Boolean, ByVal ExistsDelete As Boolean)
        Try
            Dim p As String
            ' FilePath is appended as plain text to the startup folder, so it must begin with a
            ' separator, for example "\log.txt".
            p = Application.StartupPath & FilePath

            ' With ExistsCheck set, text is written only to a file that is already there; a
            ' missing file makes the call return quietly.
            If (ExistsCheck = True) Then
                If (File.Exists(p)) = False Then
                    Exit Sub
                End If
            End If

            ' With both flags set, the check passes on an existing file and then the file is
            ' deleted, so the text goes into a new file.
            If (ExistsDelete = True) Then
                If (File.Exists(p)) = True Then
                    File.Delete(p)
                End If
            End If

            ' OpenOrCreate keeps any existing content, and the seek to the end below turns the
            ' write into an append.
            Using fs As FileStream = New FileStream(p, FileMode.OpenOrCreate, FileAccess.ReadWrite)
                Dim enc As Encoding = Encoding.GetEncoding("Shift-JIS")

                Using sw As StreamWriter = New StreamWriter(fs, enc)
                    ' The base stream is moved to the end before anything is written, so the new
                    ' text follows the existing bytes.
                    sw.BaseStream.Seek(0, SeekOrigin.End)
                    sw.Write(mes)
                End Using
            End Using
        Catch ex As Exception

            ' Errors are shown and not rethrown, so the caller cannot tell that the write failed.
            MessageBox.Show(ex.Message, "ファイル書き込みエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' キャンセルボタン 処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        '戻り値をキャンセルとする
        Me.DialogResult = System.Windows.Forms.DialogResult.No
        ' フォームを閉じる
        Me.Close()
    End Sub

    ''' <summary>
    ''' 保存ボタン 処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        ' Checks run in this order: start time, end time, then weekdays. The first failure shows a
        ' message, focuses the control and exits, so the form stays open with DialogResult unset.
        Try
            Dim bFlag As Boolean

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' 入力チェック
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' Mono's MaskedTextBox gives "  :" for an empty "90:00" field, so the ":" is left out here.
            If txt_StartTime.Text.Replace(":", "").Trim = "" Then
                MessageBox.Show("開始時間は必須です", "必須入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txt_StartTime.Focus()
                Exit Sub
            End If
            If txt_EndTime.Text.Replace(":", "").Trim = "" Then
                MessageBox.Show("終了時間は必須です", "必須入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txt_EndTime.Focus()
                Exit Sub
            End If

            ' チェックひとつ以上はいったか
            If Me.rbo_Week.Checked = True Then
                ' The weekday rule applies only when rbo_Week is checked. Any one of the seven
                ' boxes is enough to pass.
                bFlag = False
                If Me.chk_Week1.Checked = True Then
                    bFlag = True
                End If
                If Me.chk_Week2.Checked = True Then
                    bFlag = True
                End If
                If Me.chk_Week3.Checked = True Then
                    bFlag = True
                End If
                If Me.chk_Week4.Checked = True Then
                    bFlag = True
                End If
                If Me.chk_Week5.Checked = True Then
                    bFlag = True
                End If
                If Me.chk_Week6.Checked = True Then
                    bFlag = True
                End If
                If Me.chk_Week7.Checked = True Then
                    bFlag = True
                End If
                If bFlag = False Then
                    MessageBox.Show("チェックはひとつ以上必須です", "必須入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.chk_Week1.Focus()
                    Exit Sub
                End If
            End If

            '戻り値をOKとする
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            ' フォームを閉じる
            Me.Close()

            ' Returns before the Catch block, so a successful save never reaches the error
            ' message.
            Exit Sub

        Catch ex As Exception
            ' An exception here also leaves the dialog open.
            MessageBox.Show(ex.Message, "例外エラー発生(btn_Save_Click)", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' 色参照ボタン 処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btn_Color_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Color.Click
        ' ColorDialogコントロールを作成する
        Dim dialog As System.Windows.Forms.ColorDialog = New System.Windows.Forms.ColorDialog
        ' 色の初期値が設定されていればその色を選択する
        dialog.Color = Me.pnl_Color.BackColor
        ' [作成したカスタム色] の表示
        dialog.AllowFullOpen = True
        ' [作成したカスタム色] ボタンを表示する
        dialog.SolidColorOnly = False
        ' [作成したカスタム色] を設定する
        dialog.CustomColors = New Integer() {51, 102, 153, 204, _
                &H3300, &H3333, &H3366, &H3399, _
                &H33CC, &H6600, &H6633, &H6666, _
                &H6699, &H66CC, &H9900, &H9933}

        ' ダイアログボックスを表示する
        If (dialog.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            '選択された色をTextBoxの背景色として設定する

            Me.txt_Color.Text = ClassMain.Get_ColorStr(dialog.Color)
            ' パネルに表示する
            Me.pnl_Color.BackColor = dialog.Color

        End If
    End Sub

    ''' <summary>
    ''' 色指定
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txt_Color_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Color.Validated
        ' This runs after focus leaves the text box, so the panel changes only once editing is
        ' finished.
        Dim resultColor As Color

        ' 半角65535色以外ならロードしない
        If (Me.txt_Color.Text = "") Then
            ' Empty text is accepted and leaves the panel's current colour as it is.
            Exit Sub
        Else
            ' Invalid text is replaced with "FF0000" and focus goes back to the box, but the panel
            ' is not repainted on this path.
            If (ClassMain.Check_Color(Me.txt_Color.Text) = False) Then
                MessageBox.Show("色指定が正しくありません", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.txt_Color.Text = "FF0000"
                Me.txt_Color.Focus()
                Exit Sub
            End If
            ' Only text that passed Check_Color reaches Get_Color, so the panel always takes a
            ' colour from valid text.
            resultColor = ClassMain.Get_Color(Me.txt_Color.Text, Color.Red)
            Me.pnl_Color.BackColor = resultColor
        End If

        Exit Sub
    End Sub

    ''' <summary>
    ''' 実行ファイルのフォルダのパス
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetAssmblyDirecrtory() As String

        '実行ファイルの場所を取得
        Dim str As String = My.Application.Info.DirectoryPath.ToString()

        ' This is the folder of the running application, taken from My.Application.Info.
        Return str
    End Function

    ''' <summary>
    ''' 上位階層のディレクトリ名を取得する
    ''' </summary>
    ''' <param name="Path"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Get_UpDir_Path(ByVal Path As String) As String

        ' Two GetDirectoryName calls climb two levels, for example "C:\a\b\c.txt" gives "C:\a\b"
        ' and then "C:\a". A root path yields Nothing.
        Dim sPath As String = ""
        ' ディレクトリパスを取得する
        sPath = System.IO.Path.GetDirectoryName(Path)
        ' ディレクトリ名を取得する
        Get_UpDir_Path = System.IO.Path.GetDirectoryName(sPath)

        Return Get_UpDir_Path

    End Function

    Private Sub btn_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Clear.Click
        txt_Memo.Text = ""
    End Sub

    Private Sub btn_Google_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Google.Click
        ' Google検索
        Dim vt As String

        ' Only the highlighted part of the memo is searched; with nothing selected the query is
        ' empty.
        vt = txt_Memo.SelectedText
        ' EscapeDataString percent-encodes spaces, "&" and Japanese text so they stay one query
        ' value. The default browser is opened through the shell.
        System.Diagnostics.Process.Start("http://www.google.com/search?&hl=ja&q=" + System.Uri.EscapeDataString(vt), "")

    End Sub
End Class
