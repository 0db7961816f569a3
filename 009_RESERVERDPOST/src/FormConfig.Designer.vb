<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormConfig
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_Version = New System.Windows.Forms.Label()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.gbx_Extend = New System.Windows.Forms.GroupBox()
        Me.chk_Extend = New System.Windows.Forms.CheckBox()
        Me.lbl_Extend = New System.Windows.Forms.Label()
        Me.nud_Extend = New System.Windows.Forms.NumericUpDown()
        Me.gbx_RD = New System.Windows.Forms.GroupBox()
        Me.chk_RD_Model3 = New System.Windows.Forms.CheckBox()
        Me.txt_RD_PORT = New System.Windows.Forms.TextBox()
        Me.lbl_RD_Model = New System.Windows.Forms.Label()
        Me.rbo_RD_Model2 = New System.Windows.Forms.RadioButton()
        Me.rbo_RD_Model1 = New System.Windows.Forms.RadioButton()
        Me.txt_ID = New System.Windows.Forms.TextBox()
        Me.txt_Pass = New System.Windows.Forms.TextBox()
        Me.lbl_ID = New System.Windows.Forms.Label()
        Me.lbl_Pass = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_RD_IP = New System.Windows.Forms.TextBox()
        Me.lbl_RD_IP = New System.Windows.Forms.Label()
        Me.lbl_RD_PORT = New System.Windows.Forms.Label()
        Me.gbx_ReserveTime = New System.Windows.Forms.GroupBox()
        Me.chk_EndTime1plus = New System.Windows.Forms.CheckBox()
        Me.chk_EndTime1minus = New System.Windows.Forms.CheckBox()
        Me.chk_StartTime1minus = New System.Windows.Forms.CheckBox()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.chk_Reserve_Save = New System.Windows.Forms.CheckBox()
        Me.lbl_ExeName = New System.Windows.Forms.Label()
        Me.btn_Copy = New System.Windows.Forms.Button()
        Me.gbx_RD2 = New System.Windows.Forms.GroupBox()
        Me.cmb_RdConfig = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.gbx_Extend.SuspendLayout()
        CType(Me.nud_Extend, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbx_RD.SuspendLayout()
        Me.gbx_ReserveTime.SuspendLayout()
        Me.gbx_RD2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_Version
        '
        Me.lbl_Version.AutoSize = True
        Me.lbl_Version.Location = New System.Drawing.Point(26, 281)
        Me.lbl_Version.Name = "lbl_Version"
        Me.lbl_Version.Size = New System.Drawing.Size(45, 12)
        Me.lbl_Version.TabIndex = 68
        Me.lbl_Version.Text = "Ver.1.00"
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(351, 266)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 14
        Me.btn_Cancel.Text = "キャンセル"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'gbx_Extend
        '
        Me.gbx_Extend.Controls.Add(Me.chk_Extend)
        Me.gbx_Extend.Controls.Add(Me.lbl_Extend)
        Me.gbx_Extend.Controls.Add(Me.nud_Extend)
        Me.gbx_Extend.Location = New System.Drawing.Point(12, 201)
        Me.gbx_Extend.Name = "gbx_Extend"
        Me.gbx_Extend.Size = New System.Drawing.Size(414, 51)
        Me.gbx_Extend.TabIndex = 9
        Me.gbx_Extend.TabStop = False
        Me.gbx_Extend.Text = "延長時の動作"
        '
        'chk_Extend
        '
        Me.chk_Extend.AutoSize = True
        Me.chk_Extend.Location = New System.Drawing.Point(16, 21)
        Me.chk_Extend.Name = "chk_Extend"
        Me.chk_Extend.Size = New System.Drawing.Size(191, 16)
        Me.chk_Extend.TabIndex = 10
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
        Me.nud_Extend.TabIndex = 11
        Me.nud_Extend.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nud_Extend.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'gbx_RD
        '
        Me.gbx_RD.Controls.Add(Me.chk_RD_Model3)
        Me.gbx_RD.Controls.Add(Me.txt_RD_PORT)
        Me.gbx_RD.Controls.Add(Me.lbl_RD_Model)
        Me.gbx_RD.Controls.Add(Me.rbo_RD_Model2)
        Me.gbx_RD.Controls.Add(Me.rbo_RD_Model1)
        Me.gbx_RD.Controls.Add(Me.txt_ID)
        Me.gbx_RD.Controls.Add(Me.txt_Pass)
        Me.gbx_RD.Controls.Add(Me.lbl_ID)
        Me.gbx_RD.Controls.Add(Me.lbl_Pass)
        Me.gbx_RD.Controls.Add(Me.Label1)
        Me.gbx_RD.Controls.Add(Me.txt_RD_IP)
        Me.gbx_RD.Controls.Add(Me.lbl_RD_IP)
        Me.gbx_RD.Controls.Add(Me.lbl_RD_PORT)
        Me.gbx_RD.Location = New System.Drawing.Point(437, 46)
        Me.gbx_RD.Name = "gbx_RD"
        Me.gbx_RD.Size = New System.Drawing.Size(414, 143)
        Me.gbx_RD.TabIndex = 0
        Me.gbx_RD.TabStop = False
        Me.gbx_RD.Text = "RD本体の設定"
        Me.gbx_RD.Visible = False
        '
        'chk_RD_Model3
        '
        Me.chk_RD_Model3.AutoSize = True
        Me.chk_RD_Model3.Location = New System.Drawing.Point(218, 23)
        Me.chk_RD_Model3.Name = "chk_RD_Model3"
        Me.chk_RD_Model3.Size = New System.Drawing.Size(176, 16)
        Me.chk_RD_Model3.TabIndex = 26
        Me.chk_RD_Model3.Text = "アナログのみ(XS37～XS48向け)"
        Me.chk_RD_Model3.UseVisualStyleBackColor = True
        '
        'txt_RD_PORT
        '
        Me.txt_RD_PORT.Location = New System.Drawing.Point(192, 64)
        Me.txt_RD_PORT.Name = "txt_RD_PORT"
        Me.txt_RD_PORT.Size = New System.Drawing.Size(81, 19)
        Me.txt_RD_PORT.TabIndex = 25
        Me.txt_RD_PORT.Text = "80"
        '
        'lbl_RD_Model
        '
        Me.lbl_RD_Model.AutoSize = True
        Me.lbl_RD_Model.Location = New System.Drawing.Point(14, 25)
        Me.lbl_RD_Model.Name = "lbl_RD_Model"
        Me.lbl_RD_Model.Size = New System.Drawing.Size(60, 12)
        Me.lbl_RD_Model.TabIndex = 24
        Me.lbl_RD_Model.Text = "ネットdeナビ"
        '
        'rbo_RD_Model2
        '
        Me.rbo_RD_Model2.AutoSize = True
        Me.rbo_RD_Model2.Location = New System.Drawing.Point(150, 23)
        Me.rbo_RD_Model2.Name = "rbo_RD_Model2"
        Me.rbo_RD_Model2.Size = New System.Drawing.Size(59, 16)
        Me.rbo_RD_Model2.TabIndex = 23
        Me.rbo_RD_Model2.Text = "Ver2系"
        Me.rbo_RD_Model2.UseVisualStyleBackColor = True
        '
        'rbo_RD_Model1
        '
        Me.rbo_RD_Model1.AutoSize = True
        Me.rbo_RD_Model1.Checked = True
        Me.rbo_RD_Model1.Location = New System.Drawing.Point(84, 23)
        Me.rbo_RD_Model1.Name = "rbo_RD_Model1"
        Me.rbo_RD_Model1.Size = New System.Drawing.Size(59, 16)
        Me.rbo_RD_Model1.TabIndex = 22
        Me.rbo_RD_Model1.TabStop = True
        Me.rbo_RD_Model1.Text = "Ver1系"
        Me.rbo_RD_Model1.UseVisualStyleBackColor = True
        '
        'txt_ID
        '
        Me.txt_ID.Location = New System.Drawing.Point(16, 105)
        Me.txt_ID.Name = "txt_ID"
        Me.txt_ID.Size = New System.Drawing.Size(154, 19)
        Me.txt_ID.TabIndex = 3
        Me.txt_ID.Text = "user"
        '
        'txt_Pass
        '
        Me.txt_Pass.Location = New System.Drawing.Point(192, 105)
        Me.txt_Pass.Name = "txt_Pass"
        Me.txt_Pass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_Pass.Size = New System.Drawing.Size(156, 19)
        Me.txt_Pass.TabIndex = 4
        Me.txt_Pass.Text = "pass"
        '
        'lbl_ID
        '
        Me.lbl_ID.AutoSize = True
        Me.lbl_ID.Location = New System.Drawing.Point(14, 90)
        Me.lbl_ID.Name = "lbl_ID"
        Me.lbl_ID.Size = New System.Drawing.Size(82, 12)
        Me.lbl_ID.TabIndex = 20
        Me.lbl_ID.Text = "RDのユーザーID"
        '
        'lbl_Pass
        '
        Me.lbl_Pass.AutoSize = True
        Me.lbl_Pass.Location = New System.Drawing.Point(190, 90)
        Me.lbl_Pass.Name = "lbl_Pass"
        Me.lbl_Pass.Size = New System.Drawing.Size(78, 12)
        Me.lbl_Pass.TabIndex = 21
        Me.lbl_Pass.Text = "RDのパスワード"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(176, 67)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(11, 12)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "："
        '
        'txt_RD_IP
        '
        Me.txt_RD_IP.Location = New System.Drawing.Point(16, 64)
        Me.txt_RD_IP.Name = "txt_RD_IP"
        Me.txt_RD_IP.Size = New System.Drawing.Size(154, 19)
        Me.txt_RD_IP.TabIndex = 1
        Me.txt_RD_IP.Text = "192.168.0.1"
        '
        'lbl_RD_IP
        '
        Me.lbl_RD_IP.AutoSize = True
        Me.lbl_RD_IP.Location = New System.Drawing.Point(14, 49)
        Me.lbl_RD_IP.Name = "lbl_RD_IP"
        Me.lbl_RD_IP.Size = New System.Drawing.Size(124, 12)
        Me.lbl_RD_IP.TabIndex = 2
        Me.lbl_RD_IP.Text = "RDのIPアドレス(ホスト名)"
        '
        'lbl_RD_PORT
        '
        Me.lbl_RD_PORT.AutoSize = True
        Me.lbl_RD_PORT.Location = New System.Drawing.Point(190, 49)
        Me.lbl_RD_PORT.Name = "lbl_RD_PORT"
        Me.lbl_RD_PORT.Size = New System.Drawing.Size(83, 12)
        Me.lbl_RD_PORT.TabIndex = 4
        Me.lbl_RD_PORT.Text = "RDのポート番号"
        '
        'gbx_ReserveTime
        '
        Me.gbx_ReserveTime.Controls.Add(Me.chk_EndTime1plus)
        Me.gbx_ReserveTime.Controls.Add(Me.chk_EndTime1minus)
        Me.gbx_ReserveTime.Controls.Add(Me.chk_StartTime1minus)
        Me.gbx_ReserveTime.Location = New System.Drawing.Point(12, 129)
        Me.gbx_ReserveTime.Name = "gbx_ReserveTime"
        Me.gbx_ReserveTime.Size = New System.Drawing.Size(414, 67)
        Me.gbx_ReserveTime.TabIndex = 5
        Me.gbx_ReserveTime.TabStop = False
        Me.gbx_ReserveTime.Text = "予約時の時刻"
        '
        'chk_EndTime1plus
        '
        Me.chk_EndTime1plus.AutoSize = True
        Me.chk_EndTime1plus.Location = New System.Drawing.Point(160, 40)
        Me.chk_EndTime1plus.Name = "chk_EndTime1plus"
        Me.chk_EndTime1plus.Size = New System.Drawing.Size(136, 16)
        Me.chk_EndTime1plus.TabIndex = 8
        Me.chk_EndTime1plus.Text = "終了時刻を1分遅くする"
        Me.chk_EndTime1plus.UseVisualStyleBackColor = True
        '
        'chk_EndTime1minus
        '
        Me.chk_EndTime1minus.AutoSize = True
        Me.chk_EndTime1minus.Location = New System.Drawing.Point(16, 40)
        Me.chk_EndTime1minus.Name = "chk_EndTime1minus"
        Me.chk_EndTime1minus.Size = New System.Drawing.Size(136, 16)
        Me.chk_EndTime1minus.TabIndex = 7
        Me.chk_EndTime1minus.Text = "終了時刻を1分早くする"
        Me.chk_EndTime1minus.UseVisualStyleBackColor = True
        '
        'chk_StartTime1minus
        '
        Me.chk_StartTime1minus.AutoSize = True
        Me.chk_StartTime1minus.Location = New System.Drawing.Point(16, 18)
        Me.chk_StartTime1minus.Name = "chk_StartTime1minus"
        Me.chk_StartTime1minus.Size = New System.Drawing.Size(136, 16)
        Me.chk_StartTime1minus.TabIndex = 6
        Me.chk_StartTime1minus.Text = "開始時刻を1分早くする"
        Me.chk_StartTime1minus.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(270, 266)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(75, 23)
        Me.btn_Save.TabIndex = 13
        Me.btn_Save.Text = "保存"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'chk_Reserve_Save
        '
        Me.chk_Reserve_Save.AutoSize = True
        Me.chk_Reserve_Save.Enabled = False
        Me.chk_Reserve_Save.Location = New System.Drawing.Point(28, 258)
        Me.chk_Reserve_Save.Name = "chk_Reserve_Save"
        Me.chk_Reserve_Save.Size = New System.Drawing.Size(193, 16)
        Me.chk_Reserve_Save.TabIndex = 12
        Me.chk_Reserve_Save.Text = "予約登録時に録画設定を保存する"
        Me.chk_Reserve_Save.UseVisualStyleBackColor = True
        '
        'lbl_ExeName
        '
        Me.lbl_ExeName.AutoSize = True
        Me.lbl_ExeName.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_ExeName.Location = New System.Drawing.Point(15, 15)
        Me.lbl_ExeName.Name = "lbl_ExeName"
        Me.lbl_ExeName.Size = New System.Drawing.Size(74, 16)
        Me.lbl_ExeName.TabIndex = 69
        Me.lbl_ExeName.Text = "ファイル名"
        Me.lbl_ExeName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_Copy
        '
        Me.btn_Copy.Location = New System.Drawing.Point(253, 14)
        Me.btn_Copy.Name = "btn_Copy"
        Me.btn_Copy.Size = New System.Drawing.Size(173, 23)
        Me.btn_Copy.TabIndex = 70
        Me.btn_Copy.Text = "この設定(RDの台数)を増やす"
        Me.btn_Copy.UseVisualStyleBackColor = True
        '
        'gbx_RD2
        '
        Me.gbx_RD2.Controls.Add(Me.cmb_RdConfig)
        Me.gbx_RD2.Controls.Add(Me.Label2)
        Me.gbx_RD2.Location = New System.Drawing.Point(12, 43)
        Me.gbx_RD2.Name = "gbx_RD2"
        Me.gbx_RD2.Size = New System.Drawing.Size(414, 82)
        Me.gbx_RD2.TabIndex = 71
        Me.gbx_RD2.TabStop = False
        Me.gbx_RD2.Text = "RD本体の設定"
        '
        'cmb_RdConfig
        '
        Me.cmb_RdConfig.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_RdConfig.FormattingEnabled = True
        Me.cmb_RdConfig.Location = New System.Drawing.Point(18, 22)
        Me.cmb_RdConfig.Name = "cmb_RdConfig"
        Me.cmb_RdConfig.Size = New System.Drawing.Size(163, 20)
        Me.cmb_RdConfig.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(246, 24)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "関連付けするRD取得プラグインを選択してください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(IPア" & _
    "ドレスなど接続設定を参照します)"
        '
        'FormConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(455, 301)
        Me.Controls.Add(Me.gbx_RD2)
        Me.Controls.Add(Me.btn_Copy)
        Me.Controls.Add(Me.lbl_ExeName)
        Me.Controls.Add(Me.chk_Reserve_Save)
        Me.Controls.Add(Me.lbl_Version)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.gbx_Extend)
        Me.Controls.Add(Me.gbx_RD)
        Me.Controls.Add(Me.gbx_ReserveTime)
        Me.Controls.Add(Me.btn_Save)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormConfig"
        Me.ShowIcon = False
        Me.Text = "設定"
        Me.gbx_Extend.ResumeLayout(False)
        Me.gbx_Extend.PerformLayout()
        CType(Me.nud_Extend, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbx_RD.ResumeLayout(False)
        Me.gbx_RD.PerformLayout()
        Me.gbx_ReserveTime.ResumeLayout(False)
        Me.gbx_ReserveTime.PerformLayout()
        Me.gbx_RD2.ResumeLayout(False)
        Me.gbx_RD2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Version As System.Windows.Forms.Label
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents gbx_Extend As System.Windows.Forms.GroupBox
    Friend WithEvents chk_Extend As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_Extend As System.Windows.Forms.Label
    Friend WithEvents nud_Extend As System.Windows.Forms.NumericUpDown
    Friend WithEvents gbx_RD As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_RD_IP As System.Windows.Forms.TextBox
    Friend WithEvents lbl_RD_IP As System.Windows.Forms.Label
    Friend WithEvents lbl_RD_PORT As System.Windows.Forms.Label
    Friend WithEvents gbx_ReserveTime As System.Windows.Forms.GroupBox
    Friend WithEvents chk_EndTime1plus As System.Windows.Forms.CheckBox
    Friend WithEvents chk_EndTime1minus As System.Windows.Forms.CheckBox
    Friend WithEvents chk_StartTime1minus As System.Windows.Forms.CheckBox
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents txt_ID As System.Windows.Forms.TextBox
    Friend WithEvents txt_Pass As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents lbl_Pass As System.Windows.Forms.Label
    Friend WithEvents chk_Reserve_Save As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_RD_Model As System.Windows.Forms.Label
    Friend WithEvents rbo_RD_Model2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbo_RD_Model1 As System.Windows.Forms.RadioButton
    Friend WithEvents txt_RD_PORT As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ExeName As System.Windows.Forms.Label
    Friend WithEvents btn_Copy As System.Windows.Forms.Button
    Friend WithEvents chk_RD_Model3 As System.Windows.Forms.CheckBox
    Friend WithEvents gbx_RD2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmb_RdConfig As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
