' Lets the user edit the RD connection settings: it loads the previous values from the shared
' ClassMain.cls into the controls and shows the assembly version. OK requires a non-blank IP
' address, then writes all four values back to ClassMain.cls and closes with result OK. Cancel
' closes with result No and leaves ClassMain.cls unchanged. Exceptions in loading or saving are
' shown in a message box and passed to ClassMain.Write_Error.
Imports System.Reflection

Public Class FormMain

    Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' 製品バージョン番号取得
            Dim asm As Assembly = Assembly.GetExecutingAssembly
            Dim name As AssemblyName = asm.GetName
            ' バージョン表示
            Me.lbl_Version.Text = "ver." & name.Version.Major & "." & name.Version.Minor & "." & name.Version.Build & "." & name.Version.Revision & vbCrLf

            ' 前回入力した情報の表示
            Me.txt_IP.Text = ClassMain.cls.RD_IP
            ' A stored port outside the control's range is brought within it before display, so
            ' the user ID and password below are still loaded.
            Me.nud_Port.Value = Math.Min(Math.Max(CDec(ClassMain.cls.RD_Port), Me.nud_Port.Minimum), Me.nud_Port.Maximum)
            Me.txt_ID.Text = ClassMain.cls.RD_UserName
            Me.txt_Pass.Text = ClassMain.cls.RD_Password

        Catch ex As Exception
            ' On failure the form still opens, with whichever fields were filled before the
            ' exception.
            MessageBox.Show(ex.Message, "例外エラー発生(FormMain_Load)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ClassMain.Write_Error("FormMain_Load", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' OKボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Try

            ' -----------------------------
            ' RDのIPアドレスの入力チェック
            ' -----------------------------
            If Me.txt_IP.Text.Trim = "" Then
                ' Only blank or all-space input is rejected; the address format is not checked.
                ' Focus returns to the box so the user can correct it.
                MessageBox.Show("RDのIPアドレスは必須です", "必須入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Me.txt_IP.Focus()
                Exit Sub
            End If

            ' OK設定
            Me.DialogResult = Windows.Forms.DialogResult.OK

            ' データをセットする
            ClassMain.cls.RD_IP = Me.txt_IP.Text
            ' The control's Decimal value is converted to Integer for the field.
            ClassMain.cls.RD_Port = Me.nud_Port.Value
            ClassMain.cls.RD_UserName = Me.txt_ID.Text
            ClassMain.cls.RD_Password = Me.txt_Pass.Text

            Me.Close()
        Catch ex As Exception
            ' The form stays open, so the user can retry.
            MessageBox.Show(ex.Message, "例外エラー発生(btn_Save_Click)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ClassMain.Write_Error("btn_Save_Click", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' キャンセルボタン押下時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click

        ' キャンセル設定
        Me.DialogResult = Windows.Forms.DialogResult.No

        ' ClassMain.cls is not touched here, so the caller keeps the previous settings when the
        ' result is not OK.
        Me.Close()
    End Sub

End Class
