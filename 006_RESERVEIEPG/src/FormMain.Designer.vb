<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.txt_FileExtention = New System.Windows.Forms.TextBox
        Me.gbx_ReserveTime = New System.Windows.Forms.GroupBox
        Me.chk_EndTime1plus = New System.Windows.Forms.CheckBox
        Me.chk_EndTime1minus = New System.Windows.Forms.CheckBox
        Me.chk_StartTime1minus = New System.Windows.Forms.CheckBox
        Me.gbx_Main = New System.Windows.Forms.GroupBox
        Me.lbl_FileExtention = New System.Windows.Forms.Label
        Me.lbl_FileSaveDir = New System.Windows.Forms.Label
        Me.btn_FileSaveDir = New System.Windows.Forms.Button
        Me.txt_FileSaveDir = New System.Windows.Forms.TextBox
        Me.chk_FileDelete = New System.Windows.Forms.CheckBox
        Me.chk_Run = New System.Windows.Forms.CheckBox
        Me.btn_ProgramPath = New System.Windows.Forms.Button
        Me.txt_ProgramPath = New System.Windows.Forms.TextBox
        Me.rbo_ProgramDefault = New System.Windows.Forms.RadioButton
        Me.rbo_ProgramPath = New System.Windows.Forms.RadioButton
        Me.gbx_Extend = New System.Windows.Forms.GroupBox
        Me.chk_Extend = New System.Windows.Forms.CheckBox
        Me.lbl_Extend = New System.Windows.Forms.Label
        Me.nud_Extend = New System.Windows.Forms.NumericUpDown
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.btn_Save = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.lbl_Version = New System.Windows.Forms.Label
        Me.gbx_ReserveTime.SuspendLayout()
        Me.gbx_Main.SuspendLayout()
        Me.gbx_Extend.SuspendLayout()
        CType(Me.nud_Extend, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txt_FileExtention
        '
        Me.txt_FileExtention.Location = New System.Drawing.Point(142, 42)
        Me.txt_FileExtention.Name = "txt_FileExtention"
        Me.txt_FileExtention.Size = New System.Drawing.Size(65, 19)
        Me.txt_FileExtention.TabIndex = 3
        Me.txt_FileExtention.Text = "tvpi"
        '
        'gbx_ReserveTime
        '
        Me.gbx_ReserveTime.Controls.Add(Me.chk_EndTime1plus)
        Me.gbx_ReserveTime.Controls.Add(Me.chk_EndTime1minus)
        Me.gbx_ReserveTime.Controls.Add(Me.chk_StartTime1minus)
        Me.gbx_ReserveTime.Location = New System.Drawing.Point(12, 178)
        Me.gbx_ReserveTime.Name = "gbx_ReserveTime"
        Me.gbx_ReserveTime.Size = New System.Drawing.Size(414, 67)
        Me.gbx_ReserveTime.TabIndex = 20
        Me.gbx_ReserveTime.TabStop = False
        Me.gbx_ReserveTime.Text = "予約時の時刻"
        '
        'chk_EndTime1plus
        '
        Me.chk_EndTime1plus.AutoSize = True
        Me.chk_EndTime1plus.Location = New System.Drawing.Point(160, 40)
        Me.chk_EndTime1plus.Name = "chk_EndTime1plus"
        Me.chk_EndTime1plus.Size = New System.Drawing.Size(136, 16)
        Me.chk_EndTime1plus.TabIndex = 23
        Me.chk_EndTime1plus.Text = "終了時刻を1分遅くする"
        Me.chk_EndTime1plus.UseVisualStyleBackColor = True
        '
        'chk_EndTime1minus
        '
        Me.chk_EndTime1minus.AutoSize = True
        Me.chk_EndTime1minus.Location = New System.Drawing.Point(16, 40)
        Me.chk_EndTime1minus.Name = "chk_EndTime1minus"
        Me.chk_EndTime1minus.Size = New System.Drawing.Size(136, 16)
        Me.chk_EndTime1minus.TabIndex = 22
        Me.chk_EndTime1minus.Text = "終了時刻を1分早くする"
        Me.chk_EndTime1minus.UseVisualStyleBackColor = True
        '
        'chk_StartTime1minus
        '
        Me.chk_StartTime1minus.AutoSize = True
        Me.chk_StartTime1minus.Location = New System.Drawing.Point(16, 18)
        Me.chk_StartTime1minus.Name = "chk_StartTime1minus"
        Me.chk_StartTime1minus.Size = New System.Drawing.Size(136, 16)
        Me.chk_StartTime1minus.TabIndex = 21
        Me.chk_StartTime1minus.Text = "開始時刻を1分早くする"
        Me.chk_StartTime1minus.UseVisualStyleBackColor = True
        '
        'gbx_Main
        '
        Me.gbx_Main.Controls.Add(Me.lbl_FileExtention)
        Me.gbx_Main.Controls.Add(Me.lbl_FileSaveDir)
        Me.gbx_Main.Controls.Add(Me.btn_FileSaveDir)
        Me.gbx_Main.Controls.Add(Me.txt_FileExtention)
        Me.gbx_Main.Controls.Add(Me.txt_FileSaveDir)
        Me.gbx_Main.Controls.Add(Me.chk_FileDelete)
        Me.gbx_Main.Controls.Add(Me.chk_Run)
        Me.gbx_Main.Controls.Add(Me.btn_ProgramPath)
        Me.gbx_Main.Controls.Add(Me.txt_ProgramPath)
        Me.gbx_Main.Controls.Add(Me.rbo_ProgramDefault)
        Me.gbx_Main.Controls.Add(Me.rbo_ProgramPath)
        Me.gbx_Main.Location = New System.Drawing.Point(12, 14)
        Me.gbx_Main.Name = "gbx_Main"
        Me.gbx_Main.Size = New System.Drawing.Size(414, 161)
        Me.gbx_Main.TabIndex = 0
        Me.gbx_Main.TabStop = False
        Me.gbx_Main.Text = "このアプリの設定"
        '
        'lbl_FileExtention
        '
        Me.lbl_FileExtention.AutoSize = True
        Me.lbl_FileExtention.Location = New System.Drawing.Point(14, 45)
        Me.lbl_FileExtention.Name = "lbl_FileExtention"
        Me.lbl_FileExtention.Size = New System.Drawing.Size(110, 12)
        Me.lbl_FileExtention.TabIndex = 50
        Me.lbl_FileExtention.Text = "iEPGファイルの拡張子"
        '
        'lbl_FileSaveDir
        '
        Me.lbl_FileSaveDir.AutoSize = True
        Me.lbl_FileSaveDir.Location = New System.Drawing.Point(14, 22)
        Me.lbl_FileSaveDir.Name = "lbl_FileSaveDir"
        Me.lbl_FileSaveDir.Size = New System.Drawing.Size(100, 12)
        Me.lbl_FileSaveDir.TabIndex = 49
        Me.lbl_FileSaveDir.Text = "iEPGファイル保存先"
        '
        'btn_FileSaveDir
        '
        Me.btn_FileSaveDir.Location = New System.Drawing.Point(326, 15)
        Me.btn_FileSaveDir.Name = "btn_FileSaveDir"
        Me.btn_FileSaveDir.Size = New System.Drawing.Size(75, 23)
        Me.btn_FileSaveDir.TabIndex = 2
        Me.btn_FileSaveDir.Text = "参照"
        Me.btn_FileSaveDir.UseVisualStyleBackColor = True
        '
        'txt_FileSaveDir
        '
        Me.txt_FileSaveDir.Location = New System.Drawing.Point(142, 17)
        Me.txt_FileSaveDir.Name = "txt_FileSaveDir"
        Me.txt_FileSaveDir.Size = New System.Drawing.Size(178, 19)
        Me.txt_FileSaveDir.TabIndex = 1
        '
        'chk_FileDelete
        '
        Me.chk_FileDelete.AutoSize = True
        Me.chk_FileDelete.Checked = True
        Me.chk_FileDelete.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_FileDelete.Location = New System.Drawing.Point(16, 132)
        Me.chk_FileDelete.Name = "chk_FileDelete"
        Me.chk_FileDelete.Size = New System.Drawing.Size(146, 16)
        Me.chk_FileDelete.TabIndex = 9
        Me.chk_FileDelete.Text = "実行後ファイルを削除する"
        Me.chk_FileDelete.UseVisualStyleBackColor = True
        '
        'chk_Run
        '
        Me.chk_Run.AutoSize = True
        Me.chk_Run.Checked = True
        Me.chk_Run.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Run.Location = New System.Drawing.Point(16, 66)
        Me.chk_Run.Name = "chk_Run"
        Me.chk_Run.Size = New System.Drawing.Size(128, 16)
        Me.chk_Run.TabIndex = 4
        Me.chk_Run.Text = "ファイルをすぐ実行する"
        Me.chk_Run.UseVisualStyleBackColor = True
        '
        'btn_ProgramPath
        '
        Me.btn_ProgramPath.Location = New System.Drawing.Point(326, 107)
        Me.btn_ProgramPath.Name = "btn_ProgramPath"
        Me.btn_ProgramPath.Size = New System.Drawing.Size(75, 23)
        Me.btn_ProgramPath.TabIndex = 8
        Me.btn_ProgramPath.Text = "参照"
        Me.btn_ProgramPath.UseVisualStyleBackColor = True
        '
        'txt_ProgramPath
        '
        Me.txt_ProgramPath.Location = New System.Drawing.Point(142, 109)
        Me.txt_ProgramPath.Name = "txt_ProgramPath"
        Me.txt_ProgramPath.Size = New System.Drawing.Size(178, 19)
        Me.txt_ProgramPath.TabIndex = 7
        '
        'rbo_ProgramDefault
        '
        Me.rbo_ProgramDefault.AutoSize = True
        Me.rbo_ProgramDefault.Checked = True
        Me.rbo_ProgramDefault.Location = New System.Drawing.Point(16, 88)
        Me.rbo_ProgramDefault.Name = "rbo_ProgramDefault"
        Me.rbo_ProgramDefault.Size = New System.Drawing.Size(202, 16)
        Me.rbo_ProgramDefault.TabIndex = 5
        Me.rbo_ProgramDefault.TabStop = True
        Me.rbo_ProgramDefault.Text = "iEPGファイルを実行する（要関連づけ）"
        Me.rbo_ProgramDefault.UseVisualStyleBackColor = True
        '
        'rbo_ProgramPath
        '
        Me.rbo_ProgramPath.AutoSize = True
        Me.rbo_ProgramPath.Location = New System.Drawing.Point(16, 110)
        Me.rbo_ProgramPath.Name = "rbo_ProgramPath"
        Me.rbo_ProgramPath.Size = New System.Drawing.Size(120, 16)
        Me.rbo_ProgramPath.TabIndex = 6
        Me.rbo_ProgramPath.Text = "プログラムを指定する"
        Me.rbo_ProgramPath.UseVisualStyleBackColor = True
        '
        'gbx_Extend
        '
        Me.gbx_Extend.Controls.Add(Me.chk_Extend)
        Me.gbx_Extend.Controls.Add(Me.lbl_Extend)
        Me.gbx_Extend.Controls.Add(Me.nud_Extend)
        Me.gbx_Extend.Location = New System.Drawing.Point(12, 250)
        Me.gbx_Extend.Name = "gbx_Extend"
        Me.gbx_Extend.Size = New System.Drawing.Size(414, 51)
        Me.gbx_Extend.TabIndex = 30
        Me.gbx_Extend.TabStop = False
        Me.gbx_Extend.Text = "延長時の動作"
        '
        'chk_Extend
        '
        Me.chk_Extend.AutoSize = True
        Me.chk_Extend.Location = New System.Drawing.Point(16, 21)
        Me.chk_Extend.Name = "chk_Extend"
        Me.chk_Extend.Size = New System.Drawing.Size(191, 16)
        Me.chk_Extend.TabIndex = 31
        Me.chk_Extend.Text = "延長フラグがあった場合終了時刻を"
        Me.chk_Extend.UseVisualStyleBackColor = True
        '
        'lbl_Extend
        '
        Me.lbl_Extend.AutoSize = True
        Me.lbl_Extend.Location = New System.Drawing.Point(268, 22)
        Me.lbl_Extend.Name = "lbl_Extend"
        Me.lbl_Extend.Size = New System.Drawing.Size(64, 12)
        Me.lbl_Extend.TabIndex = 33
        Me.lbl_Extend.Text = "分 追加する"
        '
        'nud_Extend
        '
        Me.nud_Extend.Location = New System.Drawing.Point(213, 20)
        Me.nud_Extend.Maximum = New Decimal(New Integer() {120, 0, 0, 0})
        Me.nud_Extend.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nud_Extend.Name = "nud_Extend"
        Me.nud_Extend.Size = New System.Drawing.Size(49, 19)
        Me.nud_Extend.TabIndex = 32
        Me.nud_Extend.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nud_Extend.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(338, 311)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 60
        Me.btn_Cancel.Text = "キャンセル"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(254, 311)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(75, 23)
        Me.btn_Save.TabIndex = 50
        Me.btn_Save.Text = "保存"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'lbl_Version
        '
        Me.lbl_Version.AutoSize = True
        Me.lbl_Version.Location = New System.Drawing.Point(13, 322)
        Me.lbl_Version.Name = "lbl_Version"
        Me.lbl_Version.Size = New System.Drawing.Size(45, 12)
        Me.lbl_Version.TabIndex = 61
        Me.lbl_Version.Text = "Ver.1.00"
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(442, 351)
        Me.Controls.Add(Me.lbl_Version)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.gbx_Extend)
        Me.Controls.Add(Me.gbx_Main)
        Me.Controls.Add(Me.gbx_ReserveTime)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FormMain"
        Me.Text = "RESERVE_IEPG"
        Me.gbx_ReserveTime.ResumeLayout(False)
        Me.gbx_ReserveTime.PerformLayout()
        Me.gbx_Main.ResumeLayout(False)
        Me.gbx_Main.PerformLayout()
        Me.gbx_Extend.ResumeLayout(False)
        Me.gbx_Extend.PerformLayout()
        CType(Me.nud_Extend, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txt_FileExtention As System.Windows.Forms.TextBox
    Friend WithEvents gbx_ReserveTime As System.Windows.Forms.GroupBox
    Friend WithEvents gbx_Main As System.Windows.Forms.GroupBox
    Friend WithEvents chk_EndTime1plus As System.Windows.Forms.CheckBox
    Friend WithEvents chk_EndTime1minus As System.Windows.Forms.CheckBox
    Friend WithEvents chk_StartTime1minus As System.Windows.Forms.CheckBox
    Friend WithEvents gbx_Extend As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_Extend As System.Windows.Forms.Label
    Friend WithEvents nud_Extend As System.Windows.Forms.NumericUpDown
    Friend WithEvents chk_Extend As System.Windows.Forms.CheckBox
    Friend WithEvents btn_ProgramPath As System.Windows.Forms.Button
    Friend WithEvents txt_ProgramPath As System.Windows.Forms.TextBox
    Friend WithEvents rbo_ProgramPath As System.Windows.Forms.RadioButton
    Friend WithEvents rbo_ProgramDefault As System.Windows.Forms.RadioButton
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lbl_Version As System.Windows.Forms.Label
    Friend WithEvents chk_Run As System.Windows.Forms.CheckBox
    Friend WithEvents chk_FileDelete As System.Windows.Forms.CheckBox
    Friend WithEvents btn_FileSaveDir As System.Windows.Forms.Button
    Friend WithEvents txt_FileSaveDir As System.Windows.Forms.TextBox
    Friend WithEvents lbl_FileSaveDir As System.Windows.Forms.Label
    Friend WithEvents lbl_FileExtention As System.Windows.Forms.Label
End Class
