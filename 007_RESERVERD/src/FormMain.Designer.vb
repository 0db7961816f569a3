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
		Me.txt_RD_IP = New System.Windows.Forms.TextBox
		Me.lbl_RD_IP = New System.Windows.Forms.Label
		Me.lbl_RD_PORT = New System.Windows.Forms.Label
		Me.nud_RD_PORT = New System.Windows.Forms.NumericUpDown
		Me.lbl_ResponsePort = New System.Windows.Forms.Label
		Me.nud_ResponsePort = New System.Windows.Forms.NumericUpDown
		Me.gbx_ReserveTime = New System.Windows.Forms.GroupBox
		Me.chk_EndTime1plus = New System.Windows.Forms.CheckBox
		Me.chk_EndTime1minus = New System.Windows.Forms.CheckBox
		Me.chk_StartTime1minus = New System.Windows.Forms.CheckBox
		Me.gbx_RD = New System.Windows.Forms.GroupBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.gbx_ResponsePort = New System.Windows.Forms.GroupBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.pb_NETdeNAVI = New System.Windows.Forms.PictureBox
		Me.txt_ResponseHostName = New System.Windows.Forms.TextBox
		Me.rbo_HostSelect = New System.Windows.Forms.RadioButton
		Me.rbo_HostAuto = New System.Windows.Forms.RadioButton
		Me.Label2 = New System.Windows.Forms.Label
		Me.gbx_Extend = New System.Windows.Forms.GroupBox
		Me.chk_Extend = New System.Windows.Forms.CheckBox
		Me.lbl_Extend = New System.Windows.Forms.Label
		Me.nud_Extend = New System.Windows.Forms.NumericUpDown
		Me.gbx_Browser = New System.Windows.Forms.GroupBox
		Me.btn_Browser = New System.Windows.Forms.Button
		Me.txt_BrowserPath = New System.Windows.Forms.TextBox
		Me.rbo_BrowserSelect = New System.Windows.Forms.RadioButton
		Me.rbo_BrowserDefault = New System.Windows.Forms.RadioButton
		Me.btn_Cancel = New System.Windows.Forms.Button
		Me.btn_Save = New System.Windows.Forms.Button
		Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
		Me.lbl_Version = New System.Windows.Forms.Label
		CType(Me.nud_RD_PORT, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.nud_ResponsePort, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.gbx_ReserveTime.SuspendLayout()
		Me.gbx_RD.SuspendLayout()
		Me.gbx_ResponsePort.SuspendLayout()
		CType(Me.pb_NETdeNAVI, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.gbx_Extend.SuspendLayout()
		CType(Me.nud_Extend, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.gbx_Browser.SuspendLayout()
		Me.SuspendLayout()
		'
		'txt_RD_IP
		'
		Me.txt_RD_IP.Location = New System.Drawing.Point(16, 35)
		Me.txt_RD_IP.Name = "txt_RD_IP"
		Me.txt_RD_IP.Size = New System.Drawing.Size(154, 19)
		Me.txt_RD_IP.TabIndex = 3
		Me.txt_RD_IP.Text = "192.168.0.1"
		'
		'lbl_RD_IP
		'
		Me.lbl_RD_IP.AutoSize = True
		Me.lbl_RD_IP.Location = New System.Drawing.Point(14, 20)
		Me.lbl_RD_IP.Name = "lbl_RD_IP"
		Me.lbl_RD_IP.Size = New System.Drawing.Size(124, 12)
		Me.lbl_RD_IP.TabIndex = 2
		Me.lbl_RD_IP.Text = "RDのIPアドレス(ホスト名)"
		'
		'lbl_RD_PORT
		'
		Me.lbl_RD_PORT.AutoSize = True
		Me.lbl_RD_PORT.Location = New System.Drawing.Point(190, 20)
		Me.lbl_RD_PORT.Name = "lbl_RD_PORT"
		Me.lbl_RD_PORT.Size = New System.Drawing.Size(83, 12)
		Me.lbl_RD_PORT.TabIndex = 4
		Me.lbl_RD_PORT.Text = "RDのポート番号"
		'
		'nud_RD_PORT
		'
		Me.nud_RD_PORT.Location = New System.Drawing.Point(192, 35)
		Me.nud_RD_PORT.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
		Me.nud_RD_PORT.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
		Me.nud_RD_PORT.Name = "nud_RD_PORT"
		Me.nud_RD_PORT.Size = New System.Drawing.Size(79, 19)
		Me.nud_RD_PORT.TabIndex = 5
		Me.nud_RD_PORT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.nud_RD_PORT.Value = New Decimal(New Integer() {80, 0, 0, 0})
		'
		'lbl_ResponsePort
		'
		Me.lbl_ResponsePort.AutoSize = True
		Me.lbl_ResponsePort.Location = New System.Drawing.Point(15, 23)
		Me.lbl_ResponsePort.Name = "lbl_ResponsePort"
		Me.lbl_ResponsePort.Size = New System.Drawing.Size(81, 12)
		Me.lbl_ResponsePort.TabIndex = 11
		Me.lbl_ResponsePort.Text = "受付ポート番号"
		'
		'nud_ResponsePort
		'
		Me.nud_ResponsePort.Location = New System.Drawing.Point(102, 19)
		Me.nud_ResponsePort.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
		Me.nud_ResponsePort.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
		Me.nud_ResponsePort.Name = "nud_ResponsePort"
		Me.nud_ResponsePort.Size = New System.Drawing.Size(68, 19)
		Me.nud_ResponsePort.TabIndex = 12
		Me.nud_ResponsePort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.nud_ResponsePort.Value = New Decimal(New Integer() {10480, 0, 0, 0})
		'
		'gbx_ReserveTime
		'
		Me.gbx_ReserveTime.Controls.Add(Me.chk_EndTime1plus)
		Me.gbx_ReserveTime.Controls.Add(Me.chk_EndTime1minus)
		Me.gbx_ReserveTime.Controls.Add(Me.chk_StartTime1minus)
		Me.gbx_ReserveTime.Location = New System.Drawing.Point(12, 297)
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
		'gbx_RD
		'
		Me.gbx_RD.Controls.Add(Me.Label1)
		Me.gbx_RD.Controls.Add(Me.nud_RD_PORT)
		Me.gbx_RD.Controls.Add(Me.txt_RD_IP)
		Me.gbx_RD.Controls.Add(Me.lbl_RD_IP)
		Me.gbx_RD.Controls.Add(Me.lbl_RD_PORT)
		Me.gbx_RD.Location = New System.Drawing.Point(12, 12)
		Me.gbx_RD.Name = "gbx_RD"
		Me.gbx_RD.Size = New System.Drawing.Size(414, 63)
		Me.gbx_RD.TabIndex = 1
		Me.gbx_RD.TabStop = False
		Me.gbx_RD.Text = "RD本体の設定"
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(176, 38)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(11, 12)
		Me.Label1.TabIndex = 6
		Me.Label1.Text = "："
		'
		'gbx_ResponsePort
		'
		Me.gbx_ResponsePort.Controls.Add(Me.Label3)
		Me.gbx_ResponsePort.Controls.Add(Me.pb_NETdeNAVI)
		Me.gbx_ResponsePort.Controls.Add(Me.txt_ResponseHostName)
		Me.gbx_ResponsePort.Controls.Add(Me.rbo_HostSelect)
		Me.gbx_ResponsePort.Controls.Add(Me.rbo_HostAuto)
		Me.gbx_ResponsePort.Controls.Add(Me.nud_ResponsePort)
		Me.gbx_ResponsePort.Controls.Add(Me.lbl_ResponsePort)
		Me.gbx_ResponsePort.Controls.Add(Me.Label2)
		Me.gbx_ResponsePort.Location = New System.Drawing.Point(12, 81)
		Me.gbx_ResponsePort.Name = "gbx_ResponsePort"
		Me.gbx_ResponsePort.Size = New System.Drawing.Size(414, 210)
		Me.gbx_ResponsePort.TabIndex = 10
		Me.gbx_ResponsePort.TabStop = False
		Me.gbx_ResponsePort.Text = "このアプリの受付設定　(よく分からない人はデフォルト設定のままでOK)"
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.ForeColor = System.Drawing.Color.Red
		Me.Label3.Location = New System.Drawing.Point(139, 191)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(222, 12)
		Me.Label3.TabIndex = 49
		Me.Label3.Text = "※このアプリが動いているPCのホスト名またはIP"
		'
		'pb_NETdeNAVI
		'
		Me.pb_NETdeNAVI.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
		Me.pb_NETdeNAVI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.pb_NETdeNAVI.Image = My.Resources.Resources.NetdeNavi
		Me.pb_NETdeNAVI.InitialImage = Nothing
		Me.pb_NETdeNAVI.Location = New System.Drawing.Point(16, 113)
		Me.pb_NETdeNAVI.Name = "pb_NETdeNAVI"
		Me.pb_NETdeNAVI.Size = New System.Drawing.Size(345, 75)
		Me.pb_NETdeNAVI.TabIndex = 47
		Me.pb_NETdeNAVI.TabStop = False
		'
		'txt_ResponseHostName
		'
		Me.txt_ResponseHostName.Location = New System.Drawing.Point(193, 67)
		Me.txt_ResponseHostName.Name = "txt_ResponseHostName"
		Me.txt_ResponseHostName.Size = New System.Drawing.Size(168, 19)
		Me.txt_ResponseHostName.TabIndex = 46
		'
		'rbo_HostSelect
		'
		Me.rbo_HostSelect.AutoSize = True
		Me.rbo_HostSelect.Location = New System.Drawing.Point(16, 68)
		Me.rbo_HostSelect.Name = "rbo_HostSelect"
		Me.rbo_HostSelect.Size = New System.Drawing.Size(164, 16)
		Me.rbo_HostSelect.TabIndex = 45
		Me.rbo_HostSelect.Text = "ﾎｽﾄ名またはIPアドレスを指定"
		Me.rbo_HostSelect.UseVisualStyleBackColor = True
		'
		'rbo_HostAuto
		'
		Me.rbo_HostAuto.AutoSize = True
		Me.rbo_HostAuto.Checked = True
		Me.rbo_HostAuto.Location = New System.Drawing.Point(16, 46)
		Me.rbo_HostAuto.Name = "rbo_HostAuto"
		Me.rbo_HostAuto.Size = New System.Drawing.Size(105, 16)
		Me.rbo_HostAuto.TabIndex = 44
		Me.rbo_HostAuto.TabStop = True
		Me.rbo_HostAuto.Text = "ﾎｽﾄ名自動取得"
		Me.rbo_HostAuto.UseVisualStyleBackColor = True
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.ForeColor = System.Drawing.Color.Red
		Me.Label2.Location = New System.Drawing.Point(15, 96)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(322, 12)
		Me.Label2.TabIndex = 48
		Me.Label2.Text = "※ネットdeナビの設定でホストとポートを以下のように設定してください"
		'
		'gbx_Extend
		'
		Me.gbx_Extend.Controls.Add(Me.chk_Extend)
		Me.gbx_Extend.Controls.Add(Me.lbl_Extend)
		Me.gbx_Extend.Controls.Add(Me.nud_Extend)
		Me.gbx_Extend.Location = New System.Drawing.Point(12, 369)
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
		'gbx_Browser
		'
		Me.gbx_Browser.Controls.Add(Me.btn_Browser)
		Me.gbx_Browser.Controls.Add(Me.txt_BrowserPath)
		Me.gbx_Browser.Controls.Add(Me.rbo_BrowserSelect)
		Me.gbx_Browser.Controls.Add(Me.rbo_BrowserDefault)
		Me.gbx_Browser.Location = New System.Drawing.Point(12, 426)
		Me.gbx_Browser.Name = "gbx_Browser"
		Me.gbx_Browser.Size = New System.Drawing.Size(414, 68)
		Me.gbx_Browser.TabIndex = 40
		Me.gbx_Browser.TabStop = False
		Me.gbx_Browser.Text = "使用ブラウザ設定"
		'
		'btn_Browser
		'
		Me.btn_Browser.Location = New System.Drawing.Point(326, 37)
		Me.btn_Browser.Name = "btn_Browser"
		Me.btn_Browser.Size = New System.Drawing.Size(75, 23)
		Me.btn_Browser.TabIndex = 44
		Me.btn_Browser.Text = "参照"
		Me.btn_Browser.UseVisualStyleBackColor = True
		'
		'txt_BrowserPath
		'
		Me.txt_BrowserPath.Location = New System.Drawing.Point(133, 39)
		Me.txt_BrowserPath.Name = "txt_BrowserPath"
		Me.txt_BrowserPath.Size = New System.Drawing.Size(187, 19)
		Me.txt_BrowserPath.TabIndex = 43
		'
		'rbo_BrowserSelect
		'
		Me.rbo_BrowserSelect.AutoSize = True
		Me.rbo_BrowserSelect.Location = New System.Drawing.Point(16, 40)
		Me.rbo_BrowserSelect.Name = "rbo_BrowserSelect"
		Me.rbo_BrowserSelect.Size = New System.Drawing.Size(111, 16)
		Me.rbo_BrowserSelect.TabIndex = 42
		Me.rbo_BrowserSelect.Text = "ブラウザを指定する"
		Me.rbo_BrowserSelect.UseVisualStyleBackColor = True
		'
		'rbo_BrowserDefault
		'
		Me.rbo_BrowserDefault.AutoSize = True
		Me.rbo_BrowserDefault.Checked = True
		Me.rbo_BrowserDefault.Location = New System.Drawing.Point(16, 18)
		Me.rbo_BrowserDefault.Name = "rbo_BrowserDefault"
		Me.rbo_BrowserDefault.Size = New System.Drawing.Size(145, 16)
		Me.rbo_BrowserDefault.TabIndex = 41
		Me.rbo_BrowserDefault.TabStop = True
		Me.rbo_BrowserDefault.Text = "標準のブラウザを使用する"
		Me.rbo_BrowserDefault.UseVisualStyleBackColor = True
		'
		'btn_Cancel
		'
		Me.btn_Cancel.Location = New System.Drawing.Point(338, 498)
		Me.btn_Cancel.Name = "btn_Cancel"
		Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
		Me.btn_Cancel.TabIndex = 60
		Me.btn_Cancel.Text = "キャンセル"
		Me.btn_Cancel.UseVisualStyleBackColor = True
		'
		'btn_Save
		'
		Me.btn_Save.Location = New System.Drawing.Point(257, 498)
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
		Me.lbl_Version.Location = New System.Drawing.Point(13, 509)
		Me.lbl_Version.Name = "lbl_Version"
		Me.lbl_Version.Size = New System.Drawing.Size(45, 12)
		Me.lbl_Version.TabIndex = 61
		Me.lbl_Version.Text = "Ver.1.00"
		'
		'FormMain
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(444, 533)
		Me.Controls.Add(Me.lbl_Version)
		Me.Controls.Add(Me.btn_Cancel)
		Me.Controls.Add(Me.gbx_Browser)
		Me.Controls.Add(Me.gbx_Extend)
		Me.Controls.Add(Me.gbx_ResponsePort)
		Me.Controls.Add(Me.gbx_RD)
		Me.Controls.Add(Me.gbx_ReserveTime)
		Me.Controls.Add(Me.btn_Save)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.Name = "FormMain"
		Me.Text = "RESERVE_RD_IEPG"
		CType(Me.nud_RD_PORT, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.nud_ResponsePort, System.ComponentModel.ISupportInitialize).EndInit()
		Me.gbx_ReserveTime.ResumeLayout(False)
		Me.gbx_ReserveTime.PerformLayout()
		Me.gbx_RD.ResumeLayout(False)
		Me.gbx_RD.PerformLayout()
		Me.gbx_ResponsePort.ResumeLayout(False)
		Me.gbx_ResponsePort.PerformLayout()
		CType(Me.pb_NETdeNAVI, System.ComponentModel.ISupportInitialize).EndInit()
		Me.gbx_Extend.ResumeLayout(False)
		Me.gbx_Extend.PerformLayout()
		CType(Me.nud_Extend, System.ComponentModel.ISupportInitialize).EndInit()
		Me.gbx_Browser.ResumeLayout(False)
		Me.gbx_Browser.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents txt_RD_IP As System.Windows.Forms.TextBox
	Friend WithEvents lbl_RD_IP As System.Windows.Forms.Label
	Friend WithEvents lbl_RD_PORT As System.Windows.Forms.Label
	Friend WithEvents nud_RD_PORT As System.Windows.Forms.NumericUpDown
	Friend WithEvents lbl_ResponsePort As System.Windows.Forms.Label
	Friend WithEvents nud_ResponsePort As System.Windows.Forms.NumericUpDown
	Friend WithEvents gbx_ReserveTime As System.Windows.Forms.GroupBox
	Friend WithEvents gbx_RD As System.Windows.Forms.GroupBox
	Friend WithEvents gbx_ResponsePort As System.Windows.Forms.GroupBox
	Friend WithEvents chk_EndTime1plus As System.Windows.Forms.CheckBox
	Friend WithEvents chk_EndTime1minus As System.Windows.Forms.CheckBox
	Friend WithEvents chk_StartTime1minus As System.Windows.Forms.CheckBox
	Friend WithEvents gbx_Extend As System.Windows.Forms.GroupBox
	Friend WithEvents lbl_Extend As System.Windows.Forms.Label
	Friend WithEvents nud_Extend As System.Windows.Forms.NumericUpDown
	Friend WithEvents chk_Extend As System.Windows.Forms.CheckBox
	Friend WithEvents gbx_Browser As System.Windows.Forms.GroupBox
	Friend WithEvents btn_Browser As System.Windows.Forms.Button
	Friend WithEvents txt_BrowserPath As System.Windows.Forms.TextBox
	Friend WithEvents rbo_BrowserSelect As System.Windows.Forms.RadioButton
	Friend WithEvents rbo_BrowserDefault As System.Windows.Forms.RadioButton
	Friend WithEvents btn_Cancel As System.Windows.Forms.Button
	Friend WithEvents btn_Save As System.Windows.Forms.Button
	Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
	Friend WithEvents txt_ResponseHostName As System.Windows.Forms.TextBox
	Friend WithEvents rbo_HostSelect As System.Windows.Forms.RadioButton
	Friend WithEvents rbo_HostAuto As System.Windows.Forms.RadioButton
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents lbl_Version As System.Windows.Forms.Label
	Friend WithEvents pb_NETdeNAVI As System.Windows.Forms.PictureBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
