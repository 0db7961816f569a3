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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.lbl_Version = New System.Windows.Forms.Label()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.lbl_Port = New System.Windows.Forms.Label()
        Me.lbl_Pass = New System.Windows.Forms.Label()
        Me.lbl_ID = New System.Windows.Forms.Label()
        Me.lbl_IP = New System.Windows.Forms.Label()
        Me.txt_Pass = New System.Windows.Forms.TextBox()
        Me.txt_ID = New System.Windows.Forms.TextBox()
        Me.nud_Port = New System.Windows.Forms.NumericUpDown()
        Me.txt_IP = New System.Windows.Forms.TextBox()
        Me.btn_GetData = New System.Windows.Forms.Button()
        Me.lbl_Model = New System.Windows.Forms.Label()
        Me.cmb_Model = New System.Windows.Forms.ComboBox()
        Me.txt_Color = New System.Windows.Forms.TextBox()
        Me.btn_Color = New System.Windows.Forms.Button()
        Me.lbl_Color = New System.Windows.Forms.Label()
        Me.lbl_GetData = New System.Windows.Forms.Label()
        Me.pnl_Color = New System.Windows.Forms.Panel()
        Me.chk_GetData = New System.Windows.Forms.CheckBox()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.tab_ChannelMap = New System.Windows.Forms.TabControl()
        Me.tab_Config = New System.Windows.Forms.TabPage()
        Me.lbl_OverX9 = New System.Windows.Forms.Label()
        Me.chk_OverX9 = New System.Windows.Forms.CheckBox()
        Me.lbl_RD_Model3 = New System.Windows.Forms.Label()
        Me.chk_RD_Model3 = New System.Windows.Forms.CheckBox()
        Me.lbl_CheckHost = New System.Windows.Forms.Label()
        Me.btn_CheckHost = New System.Windows.Forms.Button()
        Me.lbl_NetdenaviVersion = New System.Windows.Forms.Label()
        Me.btn_Copy = New System.Windows.Forms.Button()
        Me.lbl_Def = New System.Windows.Forms.Label()
        Me.btn_Def = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.dgv_ChannelMap = New System.Windows.Forms.DataGridView()
        Me.CHANNEL_CODE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EpgNavi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.netdenavi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lbl_ExeName = New System.Windows.Forms.Label()
        CType(Me.nud_Port, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_ChannelMap.SuspendLayout()
        Me.tab_Config.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.dgv_ChannelMap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl_Version
        '
        Me.lbl_Version.AutoSize = True
        Me.lbl_Version.Location = New System.Drawing.Point(12, 411)
        Me.lbl_Version.Name = "lbl_Version"
        Me.lbl_Version.Size = New System.Drawing.Size(53, 12)
        Me.lbl_Version.TabIndex = 21
        Me.lbl_Version.Text = "ver.1.0.0.0"
        Me.lbl_Version.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(266, 404)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 50
        Me.btn_Cancel.Text = "キャンセル"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(182, 404)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 40
        Me.btn_OK.Text = "保存"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'lbl_Port
        '
        Me.lbl_Port.AutoSize = True
        Me.lbl_Port.Location = New System.Drawing.Point(62, 162)
        Me.lbl_Port.Name = "lbl_Port"
        Me.lbl_Port.Size = New System.Drawing.Size(83, 12)
        Me.lbl_Port.TabIndex = 22
        Me.lbl_Port.Text = "RDのポート番号"
        '
        'lbl_Pass
        '
        Me.lbl_Pass.AutoSize = True
        Me.lbl_Pass.Location = New System.Drawing.Point(67, 216)
        Me.lbl_Pass.Name = "lbl_Pass"
        Me.lbl_Pass.Size = New System.Drawing.Size(78, 12)
        Me.lbl_Pass.TabIndex = 26
        Me.lbl_Pass.Text = "RDのパスワード"
        '
        'lbl_ID
        '
        Me.lbl_ID.AutoSize = True
        Me.lbl_ID.Location = New System.Drawing.Point(63, 189)
        Me.lbl_ID.Name = "lbl_ID"
        Me.lbl_ID.Size = New System.Drawing.Size(82, 12)
        Me.lbl_ID.TabIndex = 24
        Me.lbl_ID.Text = "RDのユーザーID"
        '
        'lbl_IP
        '
        Me.lbl_IP.AutoSize = True
        Me.lbl_IP.Location = New System.Drawing.Point(21, 107)
        Me.lbl_IP.Name = "lbl_IP"
        Me.lbl_IP.Size = New System.Drawing.Size(124, 12)
        Me.lbl_IP.TabIndex = 19
        Me.lbl_IP.Text = "RDのIPアドレス(ホスト名)"
        '
        'txt_Pass
        '
        Me.txt_Pass.Location = New System.Drawing.Point(157, 211)
        Me.txt_Pass.Name = "txt_Pass"
        Me.txt_Pass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_Pass.Size = New System.Drawing.Size(156, 19)
        Me.txt_Pass.TabIndex = 27
        Me.txt_Pass.Text = "pass"
        '
        'txt_ID
        '
        Me.txt_ID.Location = New System.Drawing.Point(157, 185)
        Me.txt_ID.Name = "txt_ID"
        Me.txt_ID.Size = New System.Drawing.Size(156, 19)
        Me.txt_ID.TabIndex = 25
        Me.txt_ID.Text = "user"
        '
        'nud_Port
        '
        Me.nud_Port.Location = New System.Drawing.Point(157, 159)
        Me.nud_Port.Maximum = New Decimal(New Integer() {65000, 0, 0, 0})
        Me.nud_Port.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nud_Port.Name = "nud_Port"
        Me.nud_Port.Size = New System.Drawing.Size(64, 19)
        Me.nud_Port.TabIndex = 23
        Me.nud_Port.Value = New Decimal(New Integer() {80, 0, 0, 0})
        '
        'txt_IP
        '
        Me.txt_IP.Location = New System.Drawing.Point(157, 105)
        Me.txt_IP.Name = "txt_IP"
        Me.txt_IP.Size = New System.Drawing.Size(156, 19)
        Me.txt_IP.TabIndex = 20
        Me.txt_IP.Text = "192.168.1.15"
        '
        'btn_GetData
        '
        Me.btn_GetData.Location = New System.Drawing.Point(157, 268)
        Me.btn_GetData.Name = "btn_GetData"
        Me.btn_GetData.Size = New System.Drawing.Size(53, 23)
        Me.btn_GetData.TabIndex = 33
        Me.btn_GetData.Text = "取得"
        Me.btn_GetData.UseVisualStyleBackColor = True
        '
        'lbl_Model
        '
        Me.lbl_Model.AutoSize = True
        Me.lbl_Model.Location = New System.Drawing.Point(36, 59)
        Me.lbl_Model.Name = "lbl_Model"
        Me.lbl_Model.Size = New System.Drawing.Size(109, 12)
        Me.lbl_Model.TabIndex = 13
        Me.lbl_Model.Text = "ネットdeナビ バージョン"
        '
        'cmb_Model
        '
        Me.cmb_Model.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Model.FormattingEnabled = True
        Me.cmb_Model.Items.AddRange(New Object() {"ネットdeナビVer1.0系(RD-X5以前)", "ネットdeナビVer2.0系(主に地デジ機)", "ネットdeナビVer2.0系(X9世代以上)"})
        Me.cmb_Model.Location = New System.Drawing.Point(212, 56)
        Me.cmb_Model.Name = "cmb_Model"
        Me.cmb_Model.Size = New System.Drawing.Size(38, 20)
        Me.cmb_Model.TabIndex = 24
        Me.cmb_Model.Visible = False
        '
        'txt_Color
        '
        Me.txt_Color.Location = New System.Drawing.Point(182, 238)
        Me.txt_Color.MaxLength = 6
        Me.txt_Color.Name = "txt_Color"
        Me.txt_Color.Size = New System.Drawing.Size(68, 19)
        Me.txt_Color.TabIndex = 30
        Me.txt_Color.Text = "FF0000"
        '
        'btn_Color
        '
        Me.btn_Color.Location = New System.Drawing.Point(256, 236)
        Me.btn_Color.Name = "btn_Color"
        Me.btn_Color.Size = New System.Drawing.Size(57, 23)
        Me.btn_Color.TabIndex = 31
        Me.btn_Color.Text = "参照"
        Me.btn_Color.UseVisualStyleBackColor = True
        '
        'lbl_Color
        '
        Me.lbl_Color.AutoSize = True
        Me.lbl_Color.Location = New System.Drawing.Point(85, 243)
        Me.lbl_Color.Name = "lbl_Color"
        Me.lbl_Color.Size = New System.Drawing.Size(60, 12)
        Me.lbl_Color.TabIndex = 28
        Me.lbl_Color.Text = "表示する色"
        '
        'lbl_GetData
        '
        Me.lbl_GetData.AutoSize = True
        Me.lbl_GetData.Location = New System.Drawing.Point(90, 273)
        Me.lbl_GetData.Name = "lbl_GetData"
        Me.lbl_GetData.Size = New System.Drawing.Size(55, 12)
        Me.lbl_GetData.TabIndex = 32
        Me.lbl_GetData.Text = "取得テスト"
        '
        'pnl_Color
        '
        Me.pnl_Color.BackColor = System.Drawing.SystemColors.Window
        Me.pnl_Color.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_Color.Location = New System.Drawing.Point(157, 238)
        Me.pnl_Color.Name = "pnl_Color"
        Me.pnl_Color.Size = New System.Drawing.Size(19, 19)
        Me.pnl_Color.TabIndex = 29
        '
        'chk_GetData
        '
        Me.chk_GetData.AutoSize = True
        Me.chk_GetData.Location = New System.Drawing.Point(216, 275)
        Me.chk_GetData.Name = "chk_GetData"
        Me.chk_GetData.Size = New System.Drawing.Size(66, 16)
        Me.chk_GetData.TabIndex = 34
        Me.chk_GetData.Text = "ログ出力"
        Me.chk_GetData.UseVisualStyleBackColor = True
        '
        'tab_ChannelMap
        '
        Me.tab_ChannelMap.Controls.Add(Me.tab_Config)
        Me.tab_ChannelMap.Controls.Add(Me.TabPage2)
        Me.tab_ChannelMap.Location = New System.Drawing.Point(11, 35)
        Me.tab_ChannelMap.Name = "tab_ChannelMap"
        Me.tab_ChannelMap.SelectedIndex = 0
        Me.tab_ChannelMap.Size = New System.Drawing.Size(331, 363)
        Me.tab_ChannelMap.TabIndex = 10
        '
        'tab_Config
        '
        Me.tab_Config.Controls.Add(Me.lbl_OverX9)
        Me.tab_Config.Controls.Add(Me.chk_OverX9)
        Me.tab_Config.Controls.Add(Me.lbl_RD_Model3)
        Me.tab_Config.Controls.Add(Me.chk_RD_Model3)
        Me.tab_Config.Controls.Add(Me.lbl_CheckHost)
        Me.tab_Config.Controls.Add(Me.btn_CheckHost)
        Me.tab_Config.Controls.Add(Me.lbl_NetdenaviVersion)
        Me.tab_Config.Controls.Add(Me.btn_Copy)
        Me.tab_Config.Controls.Add(Me.lbl_Def)
        Me.tab_Config.Controls.Add(Me.btn_Def)
        Me.tab_Config.Controls.Add(Me.lbl_Model)
        Me.tab_Config.Controls.Add(Me.chk_GetData)
        Me.tab_Config.Controls.Add(Me.txt_IP)
        Me.tab_Config.Controls.Add(Me.pnl_Color)
        Me.tab_Config.Controls.Add(Me.nud_Port)
        Me.tab_Config.Controls.Add(Me.lbl_GetData)
        Me.tab_Config.Controls.Add(Me.txt_ID)
        Me.tab_Config.Controls.Add(Me.lbl_Color)
        Me.tab_Config.Controls.Add(Me.txt_Pass)
        Me.tab_Config.Controls.Add(Me.btn_Color)
        Me.tab_Config.Controls.Add(Me.lbl_IP)
        Me.tab_Config.Controls.Add(Me.txt_Color)
        Me.tab_Config.Controls.Add(Me.lbl_ID)
        Me.tab_Config.Controls.Add(Me.cmb_Model)
        Me.tab_Config.Controls.Add(Me.lbl_Pass)
        Me.tab_Config.Controls.Add(Me.lbl_Port)
        Me.tab_Config.Controls.Add(Me.btn_GetData)
        Me.tab_Config.Location = New System.Drawing.Point(4, 22)
        Me.tab_Config.Name = "tab_Config"
        Me.tab_Config.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Config.Size = New System.Drawing.Size(323, 337)
        Me.tab_Config.TabIndex = 0
        Me.tab_Config.Text = "RD設定"
        Me.tab_Config.UseVisualStyleBackColor = True
        '
        'lbl_OverX9
        '
        Me.lbl_OverX9.AutoSize = True
        Me.lbl_OverX9.Location = New System.Drawing.Point(256, 59)
        Me.lbl_OverX9.Name = "lbl_OverX9"
        Me.lbl_OverX9.Size = New System.Drawing.Size(82, 12)
        Me.lbl_OverX9.TabIndex = 17
        Me.lbl_OverX9.Text = "予約画面 フラグ"
        Me.lbl_OverX9.Visible = False
        '
        'chk_OverX9
        '
        Me.chk_OverX9.AutoSize = True
        Me.chk_OverX9.Location = New System.Drawing.Point(281, 81)
        Me.chk_OverX9.Name = "chk_OverX9"
        Me.chk_OverX9.Size = New System.Drawing.Size(93, 16)
        Me.chk_OverX9.TabIndex = 18
        Me.chk_OverX9.Text = "(X9世代以上)"
        Me.chk_OverX9.UseVisualStyleBackColor = True
        Me.chk_OverX9.Visible = False
        '
        'lbl_RD_Model3
        '
        Me.lbl_RD_Model3.AutoSize = True
        Me.lbl_RD_Model3.Location = New System.Drawing.Point(74, 82)
        Me.lbl_RD_Model3.Name = "lbl_RD_Model3"
        Me.lbl_RD_Model3.Size = New System.Drawing.Size(71, 12)
        Me.lbl_RD_Model3.TabIndex = 15
        Me.lbl_RD_Model3.Text = "アナログ フラグ"
        '
        'chk_RD_Model3
        '
        Me.chk_RD_Model3.AutoSize = True
        Me.chk_RD_Model3.Location = New System.Drawing.Point(157, 81)
        Me.chk_RD_Model3.Name = "chk_RD_Model3"
        Me.chk_RD_Model3.Size = New System.Drawing.Size(118, 16)
        Me.chk_RD_Model3.TabIndex = 16
        Me.chk_RD_Model3.Text = "(XS37～XS48向け)"
        Me.chk_RD_Model3.UseVisualStyleBackColor = True
        '
        'lbl_CheckHost
        '
        Me.lbl_CheckHost.AutoSize = True
        Me.lbl_CheckHost.Location = New System.Drawing.Point(158, 106)
        Me.lbl_CheckHost.Name = "lbl_CheckHost"
        Me.lbl_CheckHost.Size = New System.Drawing.Size(0, 12)
        Me.lbl_CheckHost.TabIndex = 36
        '
        'btn_CheckHost
        '
        Me.btn_CheckHost.Location = New System.Drawing.Point(59, 128)
        Me.btn_CheckHost.Name = "btn_CheckHost"
        Me.btn_CheckHost.Size = New System.Drawing.Size(86, 23)
        Me.btn_CheckHost.TabIndex = 21
        Me.btn_CheckHost.Text = "ホスト名チェック"
        Me.btn_CheckHost.UseVisualStyleBackColor = True
        '
        'lbl_NetdenaviVersion
        '
        Me.lbl_NetdenaviVersion.AutoSize = True
        Me.lbl_NetdenaviVersion.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_NetdenaviVersion.Location = New System.Drawing.Point(159, 59)
        Me.lbl_NetdenaviVersion.Name = "lbl_NetdenaviVersion"
        Me.lbl_NetdenaviVersion.Size = New System.Drawing.Size(41, 12)
        Me.lbl_NetdenaviVersion.TabIndex = 14
        Me.lbl_NetdenaviVersion.Text = "ver.1系"
        '
        'btn_Copy
        '
        Me.btn_Copy.Location = New System.Drawing.Point(19, 297)
        Me.btn_Copy.Name = "btn_Copy"
        Me.btn_Copy.Size = New System.Drawing.Size(294, 23)
        Me.btn_Copy.TabIndex = 35
        Me.btn_Copy.Text = "この設定(RDの台数)を増やす"
        Me.btn_Copy.UseVisualStyleBackColor = True
        '
        'lbl_Def
        '
        Me.lbl_Def.AutoSize = True
        Me.lbl_Def.Location = New System.Drawing.Point(4, 9)
        Me.lbl_Def.Name = "lbl_Def"
        Me.lbl_Def.Size = New System.Drawing.Size(281, 12)
        Me.lbl_Def.TabIndex = 11
        Me.lbl_Def.Text = "初回設定時は、まず定義ファイルのコピーを実行してください"
        '
        'btn_Def
        '
        Me.btn_Def.Location = New System.Drawing.Point(19, 29)
        Me.btn_Def.Name = "btn_Def"
        Me.btn_Def.Size = New System.Drawing.Size(294, 23)
        Me.btn_Def.TabIndex = 12
        Me.btn_Def.Text = "機種別定義ファイルをコピーする"
        Me.btn_Def.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.dgv_ChannelMap)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(323, 368)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "チャンネルマッピング"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'dgv_ChannelMap
        '
        Me.dgv_ChannelMap.AllowUserToAddRows = False
        Me.dgv_ChannelMap.AllowUserToDeleteRows = False
        Me.dgv_ChannelMap.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_ChannelMap.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_ChannelMap.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_ChannelMap.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CHANNEL_CODE, Me.EpgNavi, Me.netdenavi})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv_ChannelMap.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgv_ChannelMap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_ChannelMap.Location = New System.Drawing.Point(3, 3)
        Me.dgv_ChannelMap.MultiSelect = False
        Me.dgv_ChannelMap.Name = "dgv_ChannelMap"
        Me.dgv_ChannelMap.RowHeadersVisible = False
        Me.dgv_ChannelMap.RowTemplate.Height = 21
        Me.dgv_ChannelMap.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgv_ChannelMap.Size = New System.Drawing.Size(317, 362)
        Me.dgv_ChannelMap.TabIndex = 0
        '
        'CHANNEL_CODE
        '
        Me.CHANNEL_CODE.HeaderText = "CHANNEL_CODE"
        Me.CHANNEL_CODE.Name = "CHANNEL_CODE"
        Me.CHANNEL_CODE.ReadOnly = True
        Me.CHANNEL_CODE.Visible = False
        '
        'EpgNavi
        '
        Me.EpgNavi.HeaderText = "EpgNaviチャンネル名"
        Me.EpgNavi.Name = "EpgNavi"
        Me.EpgNavi.ReadOnly = True
        Me.EpgNavi.Width = 130
        '
        'netdenavi
        '
        Me.netdenavi.HeaderText = "ネットdeナビ表示名"
        Me.netdenavi.Name = "netdenavi"
        Me.netdenavi.Width = 120
        '
        'lbl_ExeName
        '
        Me.lbl_ExeName.AutoSize = True
        Me.lbl_ExeName.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_ExeName.Location = New System.Drawing.Point(12, 9)
        Me.lbl_ExeName.Name = "lbl_ExeName"
        Me.lbl_ExeName.Size = New System.Drawing.Size(108, 16)
        Me.lbl_ExeName.TabIndex = 32
        Me.lbl_ExeName.Text = "定義ファイル名"
        Me.lbl_ExeName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(354, 432)
        Me.Controls.Add(Me.lbl_ExeName)
        Me.Controls.Add(Me.tab_ChannelMap)
        Me.Controls.Add(Me.lbl_Version)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.btn_Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FormMain"
        Me.Text = "RD予約データ取得設定"
        CType(Me.nud_Port, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_ChannelMap.ResumeLayout(False)
        Me.tab_Config.ResumeLayout(False)
        Me.tab_Config.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.dgv_ChannelMap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lbl_Version As System.Windows.Forms.Label
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents lbl_Port As System.Windows.Forms.Label
    Friend WithEvents lbl_Pass As System.Windows.Forms.Label
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents lbl_IP As System.Windows.Forms.Label
    Friend WithEvents txt_Pass As System.Windows.Forms.TextBox
    Friend WithEvents txt_ID As System.Windows.Forms.TextBox
    Friend WithEvents nud_Port As System.Windows.Forms.NumericUpDown
    Friend WithEvents txt_IP As System.Windows.Forms.TextBox
    Friend WithEvents btn_GetData As System.Windows.Forms.Button
    Friend WithEvents lbl_Model As System.Windows.Forms.Label
    Friend WithEvents cmb_Model As System.Windows.Forms.ComboBox
    Friend WithEvents txt_Color As System.Windows.Forms.TextBox
    Friend WithEvents btn_Color As System.Windows.Forms.Button
    Friend WithEvents lbl_Color As System.Windows.Forms.Label
    Friend WithEvents lbl_GetData As System.Windows.Forms.Label
    Friend WithEvents pnl_Color As System.Windows.Forms.Panel
    Friend WithEvents chk_GetData As System.Windows.Forms.CheckBox
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents tab_ChannelMap As System.Windows.Forms.TabControl
    Friend WithEvents tab_Config As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents dgv_ChannelMap As System.Windows.Forms.DataGridView
    Friend WithEvents CHANNEL_CODE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EpgNavi As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents netdenavi As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btn_Copy As System.Windows.Forms.Button
    Friend WithEvents lbl_Def As System.Windows.Forms.Label
    Friend WithEvents btn_Def As System.Windows.Forms.Button
    Friend WithEvents lbl_ExeName As System.Windows.Forms.Label
    Friend WithEvents lbl_NetdenaviVersion As System.Windows.Forms.Label
    Friend WithEvents btn_CheckHost As System.Windows.Forms.Button
    Friend WithEvents lbl_CheckHost As System.Windows.Forms.Label
    Friend WithEvents lbl_RD_Model3 As System.Windows.Forms.Label
    Friend WithEvents chk_RD_Model3 As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_OverX9 As System.Windows.Forms.Label
    Friend WithEvents chk_OverX9 As System.Windows.Forms.CheckBox
End Class
