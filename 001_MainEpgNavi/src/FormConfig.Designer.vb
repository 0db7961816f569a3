Partial Class FormConfig
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormConfig))
        Me.pnl_Main = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.tlp_ConfigMain = New System.Windows.Forms.TableLayoutPanel()
        Me.tab_Config = New System.Windows.Forms.TabControl()
        Me.tab_Basic = New System.Windows.Forms.TabPage()
        Me.dgr_ChannelMaster = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.CHANNEL_NAME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CHANNEL_FILENAME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CHANNEL_CODE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AREA_FILENAME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AREA_CODE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CHANNEL_NUM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.REMOCON_CODE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.URL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btn_ChannelEdit = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.lib_UserChannel = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.lib_ChannelMaster = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.lib_AreaMaster = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.lbl_ConfigChannel = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cmb_AreaFile = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.btn_ChannelAdd = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btn_ChannelDel = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btn_ChannelDown = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btn_ChannelUp = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.lbl_UserChannel = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lbl_ChannelMaster = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lbl_AreaMaster = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.tab_Plugin = New System.Windows.Forms.TabPage()
        Me.clb_ActRec = New ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox()
        Me.clb_GetRec = New ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox()
        Me.btn_ActRecConfig = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btn_GetRecConfig = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btn_ActEpgConfig = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btn_GetEpgConfig = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.lbl_Plugin7 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.btn_ActRecDown = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btn_GetRecDown = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btn_ActEpgDown = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btn_GetEpgDown = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btn_ActRecUp = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btn_GetRecUp = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btn_ActEpgUp = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btn_GetEpgUp = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.txt_ActRec = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.txt_ActEpg = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.txt_GetRec = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.txt_GetEpg = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.lbl_PlugIn = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lbl_PlugIn6 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lbl_PlugIn3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lbl_PlugIn2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lbl_PlugIn5 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.clb_ActEpg = New ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox()
        Me.lbl_PlugIn4 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.clb_GetEpg = New ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox()
        Me.pb_Help1 = New System.Windows.Forms.PictureBox()
        Me.tab_Display1 = New System.Windows.Forms.TabPage()
        Me.gpb_TaskTray = New System.Windows.Forms.GroupBox()
        Me.lbl_TaskTrayFontColor = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cbtn_TaskTrayFontColor = New ComponentFactory.Krypton.Toolkit.KryptonColorButton()
        Me.lbl_TaskTrayBackcolor = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lbl_TaskTray2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.pnl_TaskTrayBackColor = New System.Windows.Forms.Panel()
        Me.btn_TaskTrayBackColor = New System.Windows.Forms.Button()
        Me.txt_TaskTrayBackColor = New System.Windows.Forms.TextBox()
        Me.lbl_TaskTray = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.nud_TaskTrayOpacity = New ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown()
        Me.gpb_Reserve = New System.Windows.Forms.GroupBox()
        Me.lbl_ReserveRun = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lbl_ReserveOpacity2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.pnl_ReserveRunColor = New System.Windows.Forms.Panel()
        Me.btn_ReserveRunColor = New System.Windows.Forms.Button()
        Me.txt_ReserveRunColor = New System.Windows.Forms.TextBox()
        Me.lbl_ReserveOpacity = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.nud_ReserveOpacity = New ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown()
        Me.gpb_Program = New System.Windows.Forms.GroupBox()
        Me.lbl_Title = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.fnt_Detail = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.nud_Detail = New ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown()
        Me.cbtn_Detail = New ComponentFactory.Krypton.Toolkit.KryptonColorButton()
        Me.chk_DetailBold = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.fnt_Title = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.nud_Title = New ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown()
        Me.cbtn_Title = New ComponentFactory.Krypton.Toolkit.KryptonColorButton()
        Me.chk_TitleBold = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chk_IconVisible = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chk_TimeVisible = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.rbo_MM = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.rbo_HHMM = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.chk_DetailVisible = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.fnt_Time = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.nud_Time = New ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown()
        Me.cbtn_Time = New ComponentFactory.Krypton.Toolkit.KryptonColorButton()
        Me.chk_TimeBold = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.tab_Display2 = New System.Windows.Forms.TabPage()
        Me.gpb_MouseCursor = New System.Windows.Forms.GroupBox()
        Me.chk_MouseCursor = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.gpb_Time = New System.Windows.Forms.GroupBox()
        Me.fnt_TimeLabel = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.nud_TimeLabel = New ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown()
        Me.chk_TimeLabel = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.gpb_Channel = New System.Windows.Forms.GroupBox()
        Me.fnt_ChannelLabel = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.nud_ChannelLabel = New ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown()
        Me.chk_ChannelLabelBR = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chk_ChannelLabel = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.gpb_Tab = New System.Windows.Forms.GroupBox()
        Me.rbo_TabMulti = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.rbo_TabScroll = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.gpb_TaskBar = New System.Windows.Forms.GroupBox()
        Me.chk_TaskTray = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chk_TaskBar = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.gpb_ViewType = New System.Windows.Forms.GroupBox()
        Me.rbo_ViewTypeColumn = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.rbo_ViewTypeRow = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.gpb_Width = New System.Windows.Forms.GroupBox()
        Me.lbl_Width1min2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lbl_WidthChannel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lbl_Width1min1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lbl_WidthChannel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.nud_Width1min = New ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown()
        Me.nud_WidthChannel = New ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown()
        Me.gpb_WindowSize = New System.Windows.Forms.GroupBox()
        Me.lbl_WindowSize1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.rbo_WindowSizeRecord = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.rdo_WindowSizeFix = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.nud_WindowSizeHeight = New ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown()
        Me.nud_WindowSizeWidth = New ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown()
        Me.lbl_WindowSize2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.gpb_FormStyle = New System.Windows.Forms.GroupBox()
        Me.rbo_FormStyleSystem = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.rbo_FormStyle2007 = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.tab_Action = New System.Windows.Forms.TabPage()
        Me.cmb_ReservedClick = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.lbl_ReservedClick = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.chk_StartupGetEpgOnce = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.nud_TaskTrayPopup = New ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown()
        Me.nud_Popup = New ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown()
        Me.nud_FileDelete = New ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown()
        Me.cmb_GetEpgDays = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.KryptonLabel5 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel4 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.chk_ActEpgGetRec = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chk_StartupGetRec = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chk_ScrollInertia = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chk_FinishMessage = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.lbl_ScheduleGet2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txt_ScheduleGet = New ComponentFactory.Krypton.Toolkit.KryptonMaskedTextBox()
        Me.lbl_ScheduleGet = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lbl_TaskTrayPopup2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lbl_TaskTrayPopup = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cmb_ProgramClick = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.lbl_ProgramClick = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.chk_StartupGetEpg = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.nud_AutoDataGet = New ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown()
        Me.lbl_AutoDataGet = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lbl_Warning = New System.Windows.Forms.Label()
        Me.lbl_ToolTipＤｅｌTime = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.nud_ToolTipDelTime = New ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown()
        Me.lbl_Popup1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lbl_Popup2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lbl_FileDelete2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lbl_Tooltip = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.nud_ToolTipTime = New ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown()
        Me.chk_ToolTip = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chk_Scroll = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.lbl_FileDelete1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.tab_Genre = New System.Windows.Forms.TabPage()
        Me.KryptonLabel3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.btn_GenreColorSub = New System.Windows.Forms.Button()
        Me.btn_GenreColor = New System.Windows.Forms.Button()
        Me.KryptonLabel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.dgv_GenreColorSub = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.GENRE_MAIN2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GENRE_SUB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.COLOR_SUB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv_GenreColor = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.GENRE_MAIN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.COLOR_MAIN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_ActionPro = New System.Windows.Forms.TabPage()
        Me.gpb_Twitter = New System.Windows.Forms.GroupBox()
        Me.nud_Twitter = New ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown()
        Me.KryptonLabel12 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel13 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txt_TwitterPassword = New System.Windows.Forms.TextBox()
        Me.txt_TwitterPost = New System.Windows.Forms.TextBox()
        Me.KryptonLabel11 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txt_TwitterID = New System.Windows.Forms.TextBox()
        Me.KryptonLabel7 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel8 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel9 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel10 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.chk_Twitter = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.gpb_HttpServer = New System.Windows.Forms.GroupBox()
        Me.txt_HttpPort = New System.Windows.Forms.TextBox()
        Me.KryptonLabel6 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.nud_HttpTimeOut = New ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown()
        Me.lbl_Password = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txt_HttpPassword = New System.Windows.Forms.TextBox()
        Me.lbl_HttpPort = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lbl_HttpIp = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cmb_HttpIp = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.chk_HttpServer = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.lbl_ActionPro = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.pnl_TabMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.pnl_Button = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.btn_Cancel = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btn_OK = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cld_ReserveRunColor = New System.Windows.Forms.ColorDialog()
        Me.cld_TaskTrayBackColor = New System.Windows.Forms.ColorDialog()
        Me.cld_GenreColor = New System.Windows.Forms.ColorDialog()
        Me.cld_GenreColorSub = New System.Windows.Forms.ColorDialog()
        CType(Me.pnl_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Main.SuspendLayout()
        Me.tlp_ConfigMain.SuspendLayout()
        Me.tab_Config.SuspendLayout()
        Me.tab_Basic.SuspendLayout()
        CType(Me.dgr_ChannelMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Plugin.SuspendLayout()
        CType(Me.pb_Help1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Display1.SuspendLayout()
        Me.gpb_TaskTray.SuspendLayout()
        Me.gpb_Reserve.SuspendLayout()
        Me.gpb_Program.SuspendLayout()
        Me.tab_Display2.SuspendLayout()
        Me.gpb_MouseCursor.SuspendLayout()
        Me.gpb_Time.SuspendLayout()
        Me.gpb_Channel.SuspendLayout()
        Me.gpb_Tab.SuspendLayout()
        Me.gpb_TaskBar.SuspendLayout()
        Me.gpb_ViewType.SuspendLayout()
        Me.gpb_Width.SuspendLayout()
        Me.gpb_WindowSize.SuspendLayout()
        Me.gpb_FormStyle.SuspendLayout()
        Me.tab_Action.SuspendLayout()
        Me.tab_Genre.SuspendLayout()
        CType(Me.dgv_GenreColorSub, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_GenreColor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_ActionPro.SuspendLayout()
        Me.gpb_Twitter.SuspendLayout()
        Me.gpb_HttpServer.SuspendLayout()
        CType(Me.pnl_TabMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_TabMain.SuspendLayout()
        CType(Me.pnl_Button, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Button.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_Main
        '
        Me.pnl_Main.Controls.Add(Me.tlp_ConfigMain)
        Me.pnl_Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Main.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Main.Name = "pnl_Main"
        Me.pnl_Main.Size = New System.Drawing.Size(592, 493)
        Me.pnl_Main.TabIndex = 0
        '
        'tlp_ConfigMain
        '
        Me.tlp_ConfigMain.ColumnCount = 1
        Me.tlp_ConfigMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlp_ConfigMain.Controls.Add(Me.tab_Config, 0, 0)
        Me.tlp_ConfigMain.Controls.Add(Me.pnl_TabMain, 0, 1)
        Me.tlp_ConfigMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlp_ConfigMain.Location = New System.Drawing.Point(0, 0)
        Me.tlp_ConfigMain.Name = "tlp_ConfigMain"
        Me.tlp_ConfigMain.RowCount = 2
        Me.tlp_ConfigMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlp_ConfigMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlp_ConfigMain.Size = New System.Drawing.Size(592, 493)
        Me.tlp_ConfigMain.TabIndex = 1
        '
        'tab_Config
        '
        Me.tab_Config.Controls.Add(Me.tab_Basic)
        Me.tab_Config.Controls.Add(Me.tab_Plugin)
        Me.tab_Config.Controls.Add(Me.tab_Display1)
        Me.tab_Config.Controls.Add(Me.tab_Display2)
        Me.tab_Config.Controls.Add(Me.tab_Action)
        Me.tab_Config.Controls.Add(Me.tab_Genre)
        Me.tab_Config.Controls.Add(Me.tab_ActionPro)
        Me.tab_Config.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Config.Location = New System.Drawing.Point(0, 0)
        Me.tab_Config.Margin = New System.Windows.Forms.Padding(0)
        Me.tab_Config.Name = "tab_Config"
        Me.tab_Config.SelectedIndex = 0
        Me.tab_Config.Size = New System.Drawing.Size(592, 463)
        Me.tab_Config.TabIndex = 0
        '
        'tab_Basic
        '
        Me.tab_Basic.Controls.Add(Me.dgr_ChannelMaster)
        Me.tab_Basic.Controls.Add(Me.btn_ChannelEdit)
        Me.tab_Basic.Controls.Add(Me.lib_UserChannel)
        Me.tab_Basic.Controls.Add(Me.lib_ChannelMaster)
        Me.tab_Basic.Controls.Add(Me.lib_AreaMaster)
        Me.tab_Basic.Controls.Add(Me.lbl_ConfigChannel)
        Me.tab_Basic.Controls.Add(Me.cmb_AreaFile)
        Me.tab_Basic.Controls.Add(Me.btn_ChannelAdd)
        Me.tab_Basic.Controls.Add(Me.btn_ChannelDel)
        Me.tab_Basic.Controls.Add(Me.btn_ChannelDown)
        Me.tab_Basic.Controls.Add(Me.btn_ChannelUp)
        Me.tab_Basic.Controls.Add(Me.lbl_UserChannel)
        Me.tab_Basic.Controls.Add(Me.lbl_ChannelMaster)
        Me.tab_Basic.Controls.Add(Me.lbl_AreaMaster)
        Me.tab_Basic.Location = New System.Drawing.Point(4, 22)
        Me.tab_Basic.Name = "tab_Basic"
        Me.tab_Basic.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Basic.Size = New System.Drawing.Size(584, 437)
        Me.tab_Basic.TabIndex = 0
        Me.tab_Basic.Text = "表示チャンネル設定"
        Me.tab_Basic.UseVisualStyleBackColor = True
        '
        'dgr_ChannelMaster
        '
        Me.dgr_ChannelMaster.AllowUserToAddRows = False
        Me.dgr_ChannelMaster.AllowUserToDeleteRows = False
        Me.dgr_ChannelMaster.AllowUserToResizeColumns = False
        Me.dgr_ChannelMaster.AllowUserToResizeRows = False
        Me.dgr_ChannelMaster.ColumnHeadersHeight = 24
        Me.dgr_ChannelMaster.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgr_ChannelMaster.ColumnHeadersVisible = False
        Me.dgr_ChannelMaster.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CHANNEL_NAME, Me.CHANNEL_FILENAME, Me.CHANNEL_CODE, Me.AREA_FILENAME, Me.AREA_CODE, Me.CHANNEL_NUM, Me.REMOCON_CODE, Me.URL})
        Me.dgr_ChannelMaster.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgr_ChannelMaster.GridStyles.Style = Global.ComponentFactory.Krypton.Toolkit.DataGridViewStyle.Sheet
        Me.dgr_ChannelMaster.GridStyles.StyleBackground = Global.ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.dgr_ChannelMaster.GridStyles.StyleColumn = Global.ComponentFactory.Krypton.Toolkit.GridStyle.Sheet
        Me.dgr_ChannelMaster.GridStyles.StyleDataCells = Global.ComponentFactory.Krypton.Toolkit.GridStyle.Sheet
        Me.dgr_ChannelMaster.GridStyles.StyleRow = Global.ComponentFactory.Krypton.Toolkit.GridStyle.Sheet
        Me.dgr_ChannelMaster.Location = New System.Drawing.Point(169, 33)
        Me.dgr_ChannelMaster.Margin = New System.Windows.Forms.Padding(0)
        Me.dgr_ChannelMaster.Name = "dgr_ChannelMaster"
        Me.dgr_ChannelMaster.PaletteMode = Global.ComponentFactory.Krypton.Toolkit.PaletteMode.Office2007Silver
        Me.dgr_ChannelMaster.ReadOnly = True
        Me.dgr_ChannelMaster.RowHeadersVisible = False
        Me.dgr_ChannelMaster.RowTemplate.Height = 21
        Me.dgr_ChannelMaster.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgr_ChannelMaster.Size = New System.Drawing.Size(146, 349)
        Me.dgr_ChannelMaster.StateCommon.BackStyle = Global.ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.dgr_ChannelMaster.TabIndex = 3
        '
        'CHANNEL_NAME
        '
        Me.CHANNEL_NAME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.CHANNEL_NAME.DataPropertyName = "CHANNEL_NAME"
        Me.CHANNEL_NAME.HeaderText = "チャンネル名"
        Me.CHANNEL_NAME.Name = "CHANNEL_NAME"
        Me.CHANNEL_NAME.ReadOnly = True
        Me.CHANNEL_NAME.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'CHANNEL_FILENAME
        '
        Me.CHANNEL_FILENAME.DataPropertyName = "CHANNEL_FILENAME"
        Me.CHANNEL_FILENAME.HeaderText = "CHANNEL_FILENAME"
        Me.CHANNEL_FILENAME.Name = "CHANNEL_FILENAME"
        Me.CHANNEL_FILENAME.ReadOnly = True
        Me.CHANNEL_FILENAME.Visible = False
        '
        'CHANNEL_CODE
        '
        Me.CHANNEL_CODE.DataPropertyName = "CHANNEL_CODE"
        Me.CHANNEL_CODE.HeaderText = "CHANNEL_CODE"
        Me.CHANNEL_CODE.Name = "CHANNEL_CODE"
        Me.CHANNEL_CODE.ReadOnly = True
        Me.CHANNEL_CODE.Visible = False
        '
        'AREA_FILENAME
        '
        Me.AREA_FILENAME.DataPropertyName = "AREA_FILENAME"
        Me.AREA_FILENAME.HeaderText = "AREA_FILENAME"
        Me.AREA_FILENAME.Name = "AREA_FILENAME"
        Me.AREA_FILENAME.ReadOnly = True
        Me.AREA_FILENAME.Visible = False
        '
        'AREA_CODE
        '
        Me.AREA_CODE.DataPropertyName = "AREA_CODE"
        Me.AREA_CODE.HeaderText = "AREA_CODE"
        Me.AREA_CODE.Name = "AREA_CODE"
        Me.AREA_CODE.ReadOnly = True
        Me.AREA_CODE.Visible = False
        '
        'CHANNEL_NUM
        '
        Me.CHANNEL_NUM.DataPropertyName = "CHANNEL_NUM"
        Me.CHANNEL_NUM.HeaderText = "CHANNEL_NUM"
        Me.CHANNEL_NUM.Name = "CHANNEL_NUM"
        Me.CHANNEL_NUM.ReadOnly = True
        Me.CHANNEL_NUM.Visible = False
        '
        'REMOCON_CODE
        '
        Me.REMOCON_CODE.DataPropertyName = "REMOCON_CODE"
        Me.REMOCON_CODE.HeaderText = "REMOCON_CODE"
        Me.REMOCON_CODE.Name = "REMOCON_CODE"
        Me.REMOCON_CODE.ReadOnly = True
        Me.REMOCON_CODE.Visible = False
        '
        'URL
        '
        Me.URL.DataPropertyName = "URL"
        Me.URL.HeaderText = "URL"
        Me.URL.Name = "URL"
        Me.URL.ReadOnly = True
        Me.URL.Visible = False
        '
        'btn_ChannelEdit
        '
        Me.btn_ChannelEdit.Location = New System.Drawing.Point(534, 321)
        Me.btn_ChannelEdit.Name = "btn_ChannelEdit"
        Me.btn_ChannelEdit.Size = New System.Drawing.Size(41, 28)
        Me.btn_ChannelEdit.TabIndex = 8
        Me.btn_ChannelEdit.Text = "変更"
        Me.ToolTip1.SetToolTip(Me.btn_ChannelEdit, "選択した表示チャンネルの詳細を変更します")
        Me.btn_ChannelEdit.Values.ExtraText = ""
        Me.btn_ChannelEdit.Values.Image = Nothing
        Me.btn_ChannelEdit.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_ChannelEdit.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_ChannelEdit.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_ChannelEdit.Values.Text = "変更"
        '
        'lib_UserChannel
        '
        Me.lib_UserChannel.Location = New System.Drawing.Point(371, 33)
        Me.lib_UserChannel.Name = "lib_UserChannel"
        Me.lib_UserChannel.Size = New System.Drawing.Size(152, 350)
        Me.lib_UserChannel.StateNormal.Item.Content.LongText.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lib_UserChannel.TabIndex = 5
        '
        'lib_ChannelMaster
        '
        Me.lib_ChannelMaster.Location = New System.Drawing.Point(168, 33)
        Me.lib_ChannelMaster.Name = "lib_ChannelMaster"
        Me.lib_ChannelMaster.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lib_ChannelMaster.Size = New System.Drawing.Size(148, 350)
        Me.lib_ChannelMaster.StateNormal.Item.Content.LongText.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lib_ChannelMaster.TabIndex = 300
        '
        'lib_AreaMaster
        '
        Me.lib_AreaMaster.Location = New System.Drawing.Point(26, 68)
        Me.lib_AreaMaster.Name = "lib_AreaMaster"
        Me.lib_AreaMaster.Size = New System.Drawing.Size(121, 315)
        Me.lib_AreaMaster.StateCommon.Item.Content.LongText.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lib_AreaMaster.TabIndex = 2
        '
        'lbl_ConfigChannel
        '
        Me.lbl_ConfigChannel.Location = New System.Drawing.Point(26, 389)
        Me.lbl_ConfigChannel.Name = "lbl_ConfigChannel"
        Me.lbl_ConfigChannel.Size = New System.Drawing.Size(509, 36)
        Me.lbl_ConfigChannel.TabIndex = 43
        Me.lbl_ConfigChannel.Text = "「エリア」→「チャンネル」と選択し[→]ボタンで「表示チャンネル」に登録してください" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "▲▼ボタンで表示順を変更でき" & _
            "ます"
        Me.lbl_ConfigChannel.Values.ExtraText = ""
        Me.lbl_ConfigChannel.Values.Image = Nothing
        Me.lbl_ConfigChannel.Values.Text = "「エリア」→「チャンネル」と選択し[→]ボタンで「表示チャンネル」に登録してください" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "▲▼ボタンで表示順を変更でき" & _
            "ます"
        '
        'cmb_AreaFile
        '
        Me.cmb_AreaFile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_AreaFile.DropDownWidth = 200
        Me.cmb_AreaFile.FormattingEnabled = False
        Me.cmb_AreaFile.Location = New System.Drawing.Point(26, 34)
        Me.cmb_AreaFile.Name = "cmb_AreaFile"
        Me.cmb_AreaFile.Size = New System.Drawing.Size(121, 21)
        Me.cmb_AreaFile.TabIndex = 1
        '
        'btn_ChannelAdd
        '
        Me.btn_ChannelAdd.Location = New System.Drawing.Point(327, 132)
        Me.btn_ChannelAdd.Name = "btn_ChannelAdd"
        Me.btn_ChannelAdd.Size = New System.Drawing.Size(32, 142)
        Me.btn_ChannelAdd.TabIndex = 4
        Me.btn_ChannelAdd.Text = "→"
        Me.ToolTip1.SetToolTip(Me.btn_ChannelAdd, "右の表示チャンネルに追加します")
        Me.btn_ChannelAdd.Values.ExtraText = ""
        Me.btn_ChannelAdd.Values.Image = Nothing
        Me.btn_ChannelAdd.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_ChannelAdd.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_ChannelAdd.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_ChannelAdd.Values.Text = "→"
        '
        'btn_ChannelDel
        '
        Me.btn_ChannelDel.Location = New System.Drawing.Point(534, 355)
        Me.btn_ChannelDel.Name = "btn_ChannelDel"
        Me.btn_ChannelDel.Size = New System.Drawing.Size(41, 28)
        Me.btn_ChannelDel.TabIndex = 9
        Me.btn_ChannelDel.Text = "削除"
        Me.ToolTip1.SetToolTip(Me.btn_ChannelDel, "選択した表示チャンネルを一覧から削除します")
        Me.btn_ChannelDel.Values.ExtraText = ""
        Me.btn_ChannelDel.Values.Image = Nothing
        Me.btn_ChannelDel.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_ChannelDel.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_ChannelDel.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_ChannelDel.Values.Text = "削除"
        '
        'btn_ChannelDown
        '
        Me.btn_ChannelDown.Location = New System.Drawing.Point(534, 173)
        Me.btn_ChannelDown.Name = "btn_ChannelDown"
        Me.btn_ChannelDown.Size = New System.Drawing.Size(41, 132)
        Me.btn_ChannelDown.TabIndex = 7
        Me.btn_ChannelDown.Text = "▼"
        Me.ToolTip1.SetToolTip(Me.btn_ChannelDown, "順番をひとつ下にします")
        Me.btn_ChannelDown.Values.ExtraText = ""
        Me.btn_ChannelDown.Values.Image = Nothing
        Me.btn_ChannelDown.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_ChannelDown.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_ChannelDown.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_ChannelDown.Values.Text = "▼"
        '
        'btn_ChannelUp
        '
        Me.btn_ChannelUp.Location = New System.Drawing.Point(534, 35)
        Me.btn_ChannelUp.Name = "btn_ChannelUp"
        Me.btn_ChannelUp.Size = New System.Drawing.Size(41, 132)
        Me.btn_ChannelUp.TabIndex = 6
        Me.btn_ChannelUp.Text = "▲"
        Me.ToolTip1.SetToolTip(Me.btn_ChannelUp, "順番をひとつ上にします")
        Me.btn_ChannelUp.Values.ExtraText = ""
        Me.btn_ChannelUp.Values.Image = Nothing
        Me.btn_ChannelUp.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_ChannelUp.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_ChannelUp.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_ChannelUp.Values.Text = "▲"
        '
        'lbl_UserChannel
        '
        Me.lbl_UserChannel.Location = New System.Drawing.Point(371, 14)
        Me.lbl_UserChannel.Name = "lbl_UserChannel"
        Me.lbl_UserChannel.Size = New System.Drawing.Size(97, 20)
        Me.lbl_UserChannel.TabIndex = 42
        Me.lbl_UserChannel.Text = "表示チャンネル"
        Me.lbl_UserChannel.Values.ExtraText = ""
        Me.lbl_UserChannel.Values.Image = Nothing
        Me.lbl_UserChannel.Values.Text = "表示チャンネル"
        '
        'lbl_ChannelMaster
        '
        Me.lbl_ChannelMaster.Location = New System.Drawing.Point(168, 14)
        Me.lbl_ChannelMaster.Name = "lbl_ChannelMaster"
        Me.lbl_ChannelMaster.Size = New System.Drawing.Size(72, 20)
        Me.lbl_ChannelMaster.TabIndex = 41
        Me.lbl_ChannelMaster.Text = "チャンネル"
        Me.lbl_ChannelMaster.Values.ExtraText = ""
        Me.lbl_ChannelMaster.Values.Image = Nothing
        Me.lbl_ChannelMaster.Values.Text = "チャンネル"
        '
        'lbl_AreaMaster
        '
        Me.lbl_AreaMaster.Location = New System.Drawing.Point(29, 14)
        Me.lbl_AreaMaster.Name = "lbl_AreaMaster"
        Me.lbl_AreaMaster.Size = New System.Drawing.Size(104, 20)
        Me.lbl_AreaMaster.TabIndex = 40
        Me.lbl_AreaMaster.Text = "エリア(カテゴリ)"
        Me.lbl_AreaMaster.Values.ExtraText = ""
        Me.lbl_AreaMaster.Values.Image = Nothing
        Me.lbl_AreaMaster.Values.Text = "エリア(カテゴリ)"
        '
        'tab_Plugin
        '
        Me.tab_Plugin.Controls.Add(Me.clb_ActRec)
        Me.tab_Plugin.Controls.Add(Me.clb_GetRec)
        Me.tab_Plugin.Controls.Add(Me.btn_ActRecConfig)
        Me.tab_Plugin.Controls.Add(Me.btn_GetRecConfig)
        Me.tab_Plugin.Controls.Add(Me.btn_ActEpgConfig)
        Me.tab_Plugin.Controls.Add(Me.btn_GetEpgConfig)
        Me.tab_Plugin.Controls.Add(Me.lbl_Plugin7)
        Me.tab_Plugin.Controls.Add(Me.btn_ActRecDown)
        Me.tab_Plugin.Controls.Add(Me.btn_GetRecDown)
        Me.tab_Plugin.Controls.Add(Me.btn_ActEpgDown)
        Me.tab_Plugin.Controls.Add(Me.btn_GetEpgDown)
        Me.tab_Plugin.Controls.Add(Me.btn_ActRecUp)
        Me.tab_Plugin.Controls.Add(Me.btn_GetRecUp)
        Me.tab_Plugin.Controls.Add(Me.btn_ActEpgUp)
        Me.tab_Plugin.Controls.Add(Me.btn_GetEpgUp)
        Me.tab_Plugin.Controls.Add(Me.txt_ActRec)
        Me.tab_Plugin.Controls.Add(Me.txt_ActEpg)
        Me.tab_Plugin.Controls.Add(Me.txt_GetRec)
        Me.tab_Plugin.Controls.Add(Me.txt_GetEpg)
        Me.tab_Plugin.Controls.Add(Me.lbl_PlugIn)
        Me.tab_Plugin.Controls.Add(Me.lbl_PlugIn6)
        Me.tab_Plugin.Controls.Add(Me.lbl_PlugIn3)
        Me.tab_Plugin.Controls.Add(Me.lbl_PlugIn2)
        Me.tab_Plugin.Controls.Add(Me.lbl_PlugIn5)
        Me.tab_Plugin.Controls.Add(Me.clb_ActEpg)
        Me.tab_Plugin.Controls.Add(Me.lbl_PlugIn4)
        Me.tab_Plugin.Controls.Add(Me.clb_GetEpg)
        Me.tab_Plugin.Controls.Add(Me.pb_Help1)
        Me.tab_Plugin.Location = New System.Drawing.Point(4, 22)
        Me.tab_Plugin.Name = "tab_Plugin"
        Me.tab_Plugin.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Plugin.Size = New System.Drawing.Size(584, 437)
        Me.tab_Plugin.TabIndex = 1
        Me.tab_Plugin.Text = "使用プラグイン"
        Me.tab_Plugin.UseVisualStyleBackColor = True
        '
        'clb_ActRec
        '
        Me.clb_ActRec.Location = New System.Drawing.Point(297, 256)
        Me.clb_ActRec.Name = "clb_ActRec"
        Me.clb_ActRec.Size = New System.Drawing.Size(206, 80)
        Me.clb_ActRec.TabIndex = 36
        '
        'clb_GetRec
        '
        Me.clb_GetRec.Location = New System.Drawing.Point(26, 256)
        Me.clb_GetRec.Name = "clb_GetRec"
        Me.clb_GetRec.Size = New System.Drawing.Size(206, 80)
        Me.clb_GetRec.TabIndex = 31
        '
        'btn_ActRecConfig
        '
        Me.btn_ActRecConfig.Location = New System.Drawing.Point(508, 310)
        Me.btn_ActRecConfig.Name = "btn_ActRecConfig"
        Me.btn_ActRecConfig.Size = New System.Drawing.Size(44, 25)
        Me.btn_ActRecConfig.TabIndex = 40
        Me.btn_ActRecConfig.Text = "設定"
        Me.ToolTip1.SetToolTip(Me.btn_ActRecConfig, "選択したプラグインの設定画面を開きます")
        Me.btn_ActRecConfig.Values.ExtraText = ""
        Me.btn_ActRecConfig.Values.Image = Nothing
        Me.btn_ActRecConfig.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_ActRecConfig.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_ActRecConfig.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_ActRecConfig.Values.Text = "設定"
        '
        'btn_GetRecConfig
        '
        Me.btn_GetRecConfig.Location = New System.Drawing.Point(237, 310)
        Me.btn_GetRecConfig.Name = "btn_GetRecConfig"
        Me.btn_GetRecConfig.Size = New System.Drawing.Size(44, 25)
        Me.btn_GetRecConfig.TabIndex = 35
        Me.btn_GetRecConfig.Text = "設定"
        Me.ToolTip1.SetToolTip(Me.btn_GetRecConfig, "選択したプラグインの設定画面を開きます")
        Me.btn_GetRecConfig.Values.ExtraText = ""
        Me.btn_GetRecConfig.Values.Image = Nothing
        Me.btn_GetRecConfig.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_GetRecConfig.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_GetRecConfig.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_GetRecConfig.Values.Text = "設定"
        '
        'btn_ActEpgConfig
        '
        Me.btn_ActEpgConfig.Location = New System.Drawing.Point(509, 114)
        Me.btn_ActEpgConfig.Name = "btn_ActEpgConfig"
        Me.btn_ActEpgConfig.Size = New System.Drawing.Size(44, 25)
        Me.btn_ActEpgConfig.TabIndex = 30
        Me.btn_ActEpgConfig.Text = "設定"
        Me.ToolTip1.SetToolTip(Me.btn_ActEpgConfig, "選択したプラグインの設定画面を開きます")
        Me.btn_ActEpgConfig.Values.ExtraText = ""
        Me.btn_ActEpgConfig.Values.Image = Nothing
        Me.btn_ActEpgConfig.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_ActEpgConfig.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_ActEpgConfig.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_ActEpgConfig.Values.Text = "設定"
        '
        'btn_GetEpgConfig
        '
        Me.btn_GetEpgConfig.Location = New System.Drawing.Point(238, 114)
        Me.btn_GetEpgConfig.Name = "btn_GetEpgConfig"
        Me.btn_GetEpgConfig.Size = New System.Drawing.Size(44, 25)
        Me.btn_GetEpgConfig.TabIndex = 25
        Me.btn_GetEpgConfig.Text = "設定"
        Me.ToolTip1.SetToolTip(Me.btn_GetEpgConfig, "選択したプラグインの設定画面を開きます")
        Me.btn_GetEpgConfig.Values.ExtraText = ""
        Me.btn_GetEpgConfig.Values.Image = Nothing
        Me.btn_GetEpgConfig.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_GetEpgConfig.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_GetEpgConfig.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_GetEpgConfig.Values.Text = "設定"
        Me.btn_GetEpgConfig.Visible = False
        '
        'lbl_Plugin7
        '
        Me.lbl_Plugin7.Location = New System.Drawing.Point(324, 15)
        Me.lbl_Plugin7.Name = "lbl_Plugin7"
        Me.lbl_Plugin7.Size = New System.Drawing.Size(270, 20)
        Me.lbl_Plugin7.TabIndex = 62
        Me.lbl_Plugin7.Text = "※順番を変えるとチェックがリセットされます"
        Me.lbl_Plugin7.Values.ExtraText = ""
        Me.lbl_Plugin7.Values.Image = Nothing
        Me.lbl_Plugin7.Values.Text = "※順番を変えるとチェックがリセットされます"
        '
        'btn_ActRecDown
        '
        Me.btn_ActRecDown.Location = New System.Drawing.Point(509, 283)
        Me.btn_ActRecDown.Name = "btn_ActRecDown"
        Me.btn_ActRecDown.Size = New System.Drawing.Size(43, 25)
        Me.btn_ActRecDown.TabIndex = 39
        Me.btn_ActRecDown.Text = "▼"
        Me.btn_ActRecDown.Values.ExtraText = ""
        Me.btn_ActRecDown.Values.Image = Nothing
        Me.btn_ActRecDown.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_ActRecDown.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_ActRecDown.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_ActRecDown.Values.Text = "▼"
        '
        'btn_GetRecDown
        '
        Me.btn_GetRecDown.Location = New System.Drawing.Point(238, 283)
        Me.btn_GetRecDown.Name = "btn_GetRecDown"
        Me.btn_GetRecDown.Size = New System.Drawing.Size(43, 25)
        Me.btn_GetRecDown.TabIndex = 34
        Me.btn_GetRecDown.Text = "▼"
        Me.btn_GetRecDown.Values.ExtraText = ""
        Me.btn_GetRecDown.Values.Image = Nothing
        Me.btn_GetRecDown.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_GetRecDown.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_GetRecDown.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_GetRecDown.Values.Text = "▼"
        '
        'btn_ActEpgDown
        '
        Me.btn_ActEpgDown.Location = New System.Drawing.Point(509, 86)
        Me.btn_ActEpgDown.Name = "btn_ActEpgDown"
        Me.btn_ActEpgDown.Size = New System.Drawing.Size(43, 25)
        Me.btn_ActEpgDown.TabIndex = 29
        Me.btn_ActEpgDown.Text = "▼"
        Me.btn_ActEpgDown.Values.ExtraText = ""
        Me.btn_ActEpgDown.Values.Image = Nothing
        Me.btn_ActEpgDown.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_ActEpgDown.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_ActEpgDown.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_ActEpgDown.Values.Text = "▼"
        '
        'btn_GetEpgDown
        '
        Me.btn_GetEpgDown.Location = New System.Drawing.Point(238, 86)
        Me.btn_GetEpgDown.Name = "btn_GetEpgDown"
        Me.btn_GetEpgDown.Size = New System.Drawing.Size(43, 25)
        Me.btn_GetEpgDown.TabIndex = 24
        Me.btn_GetEpgDown.Text = "▼"
        Me.btn_GetEpgDown.Values.ExtraText = ""
        Me.btn_GetEpgDown.Values.Image = Nothing
        Me.btn_GetEpgDown.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_GetEpgDown.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_GetEpgDown.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_GetEpgDown.Values.Text = "▼"
        '
        'btn_ActRecUp
        '
        Me.btn_ActRecUp.Location = New System.Drawing.Point(509, 256)
        Me.btn_ActRecUp.Name = "btn_ActRecUp"
        Me.btn_ActRecUp.Size = New System.Drawing.Size(43, 25)
        Me.btn_ActRecUp.TabIndex = 38
        Me.btn_ActRecUp.Text = "▲"
        Me.btn_ActRecUp.Values.ExtraText = ""
        Me.btn_ActRecUp.Values.Image = Nothing
        Me.btn_ActRecUp.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_ActRecUp.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_ActRecUp.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_ActRecUp.Values.Text = "▲"
        '
        'btn_GetRecUp
        '
        Me.btn_GetRecUp.Location = New System.Drawing.Point(238, 256)
        Me.btn_GetRecUp.Name = "btn_GetRecUp"
        Me.btn_GetRecUp.Size = New System.Drawing.Size(43, 25)
        Me.btn_GetRecUp.TabIndex = 33
        Me.btn_GetRecUp.Text = "▲"
        Me.btn_GetRecUp.Values.ExtraText = ""
        Me.btn_GetRecUp.Values.Image = Nothing
        Me.btn_GetRecUp.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_GetRecUp.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_GetRecUp.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_GetRecUp.Values.Text = "▲"
        '
        'btn_ActEpgUp
        '
        Me.btn_ActEpgUp.Location = New System.Drawing.Point(509, 59)
        Me.btn_ActEpgUp.Name = "btn_ActEpgUp"
        Me.btn_ActEpgUp.Size = New System.Drawing.Size(43, 25)
        Me.btn_ActEpgUp.TabIndex = 28
        Me.btn_ActEpgUp.Text = "▲"
        Me.btn_ActEpgUp.Values.ExtraText = ""
        Me.btn_ActEpgUp.Values.Image = Nothing
        Me.btn_ActEpgUp.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_ActEpgUp.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_ActEpgUp.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_ActEpgUp.Values.Text = "▲"
        '
        'btn_GetEpgUp
        '
        Me.btn_GetEpgUp.Location = New System.Drawing.Point(238, 59)
        Me.btn_GetEpgUp.Name = "btn_GetEpgUp"
        Me.btn_GetEpgUp.Size = New System.Drawing.Size(43, 25)
        Me.btn_GetEpgUp.TabIndex = 23
        Me.btn_GetEpgUp.Text = "▲"
        Me.btn_GetEpgUp.Values.ExtraText = ""
        Me.btn_GetEpgUp.Values.Image = Nothing
        Me.btn_GetEpgUp.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_GetEpgUp.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_GetEpgUp.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_GetEpgUp.Values.Text = "▲"
        '
        'txt_ActRec
        '
        Me.txt_ActRec.Location = New System.Drawing.Point(297, 343)
        Me.txt_ActRec.Multiline = True
        Me.txt_ActRec.Name = "txt_ActRec"
        Me.txt_ActRec.ReadOnly = True
        Me.txt_ActRec.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.txt_ActRec.Size = New System.Drawing.Size(255, 80)
        Me.txt_ActRec.TabIndex = 37
        '
        'txt_ActEpg
        '
        Me.txt_ActEpg.Location = New System.Drawing.Point(297, 145)
        Me.txt_ActEpg.Multiline = True
        Me.txt_ActEpg.Name = "txt_ActEpg"
        Me.txt_ActEpg.ReadOnly = True
        Me.txt_ActEpg.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.txt_ActEpg.Size = New System.Drawing.Size(255, 80)
        Me.txt_ActEpg.TabIndex = 27
        '
        'txt_GetRec
        '
        Me.txt_GetRec.Location = New System.Drawing.Point(26, 343)
        Me.txt_GetRec.Multiline = True
        Me.txt_GetRec.Name = "txt_GetRec"
        Me.txt_GetRec.ReadOnly = True
        Me.txt_GetRec.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.txt_GetRec.Size = New System.Drawing.Size(255, 80)
        Me.txt_GetRec.TabIndex = 32
        '
        'txt_GetEpg
        '
        Me.txt_GetEpg.Location = New System.Drawing.Point(26, 145)
        Me.txt_GetEpg.Multiline = True
        Me.txt_GetEpg.Name = "txt_GetEpg"
        Me.txt_GetEpg.ReadOnly = True
        Me.txt_GetEpg.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.txt_GetEpg.Size = New System.Drawing.Size(255, 80)
        Me.txt_GetEpg.TabIndex = 22
        '
        'lbl_PlugIn
        '
        Me.lbl_PlugIn.Location = New System.Drawing.Point(26, 15)
        Me.lbl_PlugIn.Name = "lbl_PlugIn"
        Me.lbl_PlugIn.Size = New System.Drawing.Size(295, 20)
        Me.lbl_PlugIn.TabIndex = 52
        Me.lbl_PlugIn.Text = "使用するプラグインにチェックを付けてください。"
        Me.lbl_PlugIn.Values.ExtraText = ""
        Me.lbl_PlugIn.Values.Image = Nothing
        Me.lbl_PlugIn.Values.Text = "使用するプラグインにチェックを付けてください。"
        '
        'lbl_PlugIn6
        '
        Me.lbl_PlugIn6.Location = New System.Drawing.Point(26, 372)
        Me.lbl_PlugIn6.Name = "lbl_PlugIn6"
        Me.lbl_PlugIn6.Size = New System.Drawing.Size(6, 2)
        Me.lbl_PlugIn6.TabIndex = 48
        Me.lbl_PlugIn6.Values.ExtraText = ""
        Me.lbl_PlugIn6.Values.Image = Nothing
        Me.lbl_PlugIn6.Values.Text = ""
        '
        'lbl_PlugIn3
        '
        Me.lbl_PlugIn3.Location = New System.Drawing.Point(26, 234)
        Me.lbl_PlugIn3.Name = "lbl_PlugIn3"
        Me.lbl_PlugIn3.Size = New System.Drawing.Size(60, 20)
        Me.lbl_PlugIn3.TabIndex = 47
        Me.lbl_PlugIn3.Text = "予約取得"
        Me.lbl_PlugIn3.Values.ExtraText = ""
        Me.lbl_PlugIn3.Values.Image = Nothing
        Me.lbl_PlugIn3.Values.Text = "予約取得"
        '
        'lbl_PlugIn2
        '
        Me.lbl_PlugIn2.Location = New System.Drawing.Point(26, 37)
        Me.lbl_PlugIn2.Name = "lbl_PlugIn2"
        Me.lbl_PlugIn2.Size = New System.Drawing.Size(60, 20)
        Me.lbl_PlugIn2.TabIndex = 46
        Me.lbl_PlugIn2.Text = "番組取得"
        Me.lbl_PlugIn2.Values.ExtraText = ""
        Me.lbl_PlugIn2.Values.Image = Nothing
        Me.lbl_PlugIn2.Values.Text = "番組取得"
        '
        'lbl_PlugIn5
        '
        Me.lbl_PlugIn5.Location = New System.Drawing.Point(297, 234)
        Me.lbl_PlugIn5.Name = "lbl_PlugIn5"
        Me.lbl_PlugIn5.Size = New System.Drawing.Size(97, 20)
        Me.lbl_PlugIn5.TabIndex = 45
        Me.lbl_PlugIn5.Text = "予約アクション"
        Me.lbl_PlugIn5.Values.ExtraText = ""
        Me.lbl_PlugIn5.Values.Image = Nothing
        Me.lbl_PlugIn5.Values.Text = "予約アクション"
        '
        'clb_ActEpg
        '
        Me.clb_ActEpg.Location = New System.Drawing.Point(297, 59)
        Me.clb_ActEpg.Name = "clb_ActEpg"
        Me.clb_ActEpg.Size = New System.Drawing.Size(206, 80)
        Me.clb_ActEpg.TabIndex = 26
        '
        'lbl_PlugIn4
        '
        Me.lbl_PlugIn4.Location = New System.Drawing.Point(297, 37)
        Me.lbl_PlugIn4.Name = "lbl_PlugIn4"
        Me.lbl_PlugIn4.Size = New System.Drawing.Size(97, 20)
        Me.lbl_PlugIn4.TabIndex = 41
        Me.lbl_PlugIn4.Text = "番組アクション"
        Me.lbl_PlugIn4.Values.ExtraText = ""
        Me.lbl_PlugIn4.Values.Image = Nothing
        Me.lbl_PlugIn4.Values.Text = "番組アクション"
        '
        'clb_GetEpg
        '
        Me.clb_GetEpg.Location = New System.Drawing.Point(26, 59)
        Me.clb_GetEpg.Name = "clb_GetEpg"
        Me.clb_GetEpg.Size = New System.Drawing.Size(206, 80)
        Me.clb_GetEpg.TabIndex = 21
        '
        'pb_Help1
        '
        Me.pb_Help1.BackColor = System.Drawing.Color.Transparent
        Me.pb_Help1.Image = CType(resources.GetObject("pb_Help1.Image"), System.Drawing.Image)
        Me.pb_Help1.Location = New System.Drawing.Point(91, 40)
        Me.pb_Help1.Name = "pb_Help1"
        Me.pb_Help1.Size = New System.Drawing.Size(12, 12)
        Me.pb_Help1.TabIndex = 53
        Me.pb_Help1.TabStop = False
        Me.pb_Help1.Visible = False
        '
        'tab_Display1
        '
        Me.tab_Display1.Controls.Add(Me.gpb_TaskTray)
        Me.tab_Display1.Controls.Add(Me.gpb_Reserve)
        Me.tab_Display1.Controls.Add(Me.gpb_Program)
        Me.tab_Display1.Location = New System.Drawing.Point(4, 22)
        Me.tab_Display1.Name = "tab_Display1"
        Me.tab_Display1.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Display1.Size = New System.Drawing.Size(584, 437)
        Me.tab_Display1.TabIndex = 2
        Me.tab_Display1.Text = "表示1"
        Me.tab_Display1.UseVisualStyleBackColor = True
        '
        'gpb_TaskTray
        '
        Me.gpb_TaskTray.Controls.Add(Me.lbl_TaskTrayFontColor)
        Me.gpb_TaskTray.Controls.Add(Me.cbtn_TaskTrayFontColor)
        Me.gpb_TaskTray.Controls.Add(Me.lbl_TaskTrayBackcolor)
        Me.gpb_TaskTray.Controls.Add(Me.lbl_TaskTray2)
        Me.gpb_TaskTray.Controls.Add(Me.pnl_TaskTrayBackColor)
        Me.gpb_TaskTray.Controls.Add(Me.btn_TaskTrayBackColor)
        Me.gpb_TaskTray.Controls.Add(Me.txt_TaskTrayBackColor)
        Me.gpb_TaskTray.Controls.Add(Me.lbl_TaskTray)
        Me.gpb_TaskTray.Controls.Add(Me.nud_TaskTrayOpacity)
        Me.gpb_TaskTray.Location = New System.Drawing.Point(300, 156)
        Me.gpb_TaskTray.Name = "gpb_TaskTray"
        Me.gpb_TaskTray.Size = New System.Drawing.Size(253, 227)
        Me.gpb_TaskTray.TabIndex = 70
        Me.gpb_TaskTray.TabStop = False
        Me.gpb_TaskTray.Text = "タスクトレイ(バルーン)"
        '
        'lbl_TaskTrayFontColor
        '
        Me.lbl_TaskTrayFontColor.Location = New System.Drawing.Point(19, 139)
        Me.lbl_TaskTrayFontColor.Name = "lbl_TaskTrayFontColor"
        Me.lbl_TaskTrayFontColor.Size = New System.Drawing.Size(60, 20)
        Me.lbl_TaskTrayFontColor.TabIndex = 122
        Me.lbl_TaskTrayFontColor.Text = "文字の色"
        Me.lbl_TaskTrayFontColor.Values.ExtraText = ""
        Me.lbl_TaskTrayFontColor.Values.Image = Nothing
        Me.lbl_TaskTrayFontColor.Values.Text = "文字の色"
        '
        'cbtn_TaskTrayFontColor
        '
        Me.cbtn_TaskTrayFontColor.Location = New System.Drawing.Point(83, 134)
        Me.cbtn_TaskTrayFontColor.Name = "cbtn_TaskTrayFontColor"
        Me.cbtn_TaskTrayFontColor.SelectedColor = System.Drawing.Color.Black
        Me.cbtn_TaskTrayFontColor.Size = New System.Drawing.Size(98, 25)
        Me.cbtn_TaskTrayFontColor.TabIndex = 74
        Me.cbtn_TaskTrayFontColor.Text = "Color"
        Me.cbtn_TaskTrayFontColor.Values.ExtraText = ""
        Me.cbtn_TaskTrayFontColor.Values.Image = CType(resources.GetObject("cbtn_TaskTrayFontColor.Values.Image"), System.Drawing.Image)
        Me.cbtn_TaskTrayFontColor.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.cbtn_TaskTrayFontColor.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.cbtn_TaskTrayFontColor.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.cbtn_TaskTrayFontColor.Values.Text = "Color"
        '
        'lbl_TaskTrayBackcolor
        '
        Me.lbl_TaskTrayBackcolor.Location = New System.Drawing.Point(15, 71)
        Me.lbl_TaskTrayBackcolor.Name = "lbl_TaskTrayBackcolor"
        Me.lbl_TaskTrayBackcolor.Size = New System.Drawing.Size(60, 20)
        Me.lbl_TaskTrayBackcolor.TabIndex = 120
        Me.lbl_TaskTrayBackcolor.Text = "背景の色"
        Me.lbl_TaskTrayBackcolor.Values.ExtraText = ""
        Me.lbl_TaskTrayBackcolor.Values.Image = Nothing
        Me.lbl_TaskTrayBackcolor.Values.Text = "背景の色"
        '
        'lbl_TaskTray2
        '
        Me.lbl_TaskTray2.Location = New System.Drawing.Point(73, 46)
        Me.lbl_TaskTray2.Name = "lbl_TaskTray2"
        Me.lbl_TaskTray2.Size = New System.Drawing.Size(156, 20)
        Me.lbl_TaskTray2.TabIndex = 119
        Me.lbl_TaskTray2.Text = "(0で完全に透明、100まで)"
        Me.lbl_TaskTray2.Values.ExtraText = ""
        Me.lbl_TaskTray2.Values.Image = Nothing
        Me.lbl_TaskTray2.Values.Text = "(0で完全に透明、100まで)"
        '
        'pnl_TaskTrayBackColor
        '
        Me.pnl_TaskTrayBackColor.BackColor = System.Drawing.Color.AliceBlue
        Me.pnl_TaskTrayBackColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_TaskTrayBackColor.Location = New System.Drawing.Point(58, 93)
        Me.pnl_TaskTrayBackColor.Name = "pnl_TaskTrayBackColor"
        Me.pnl_TaskTrayBackColor.Size = New System.Drawing.Size(19, 19)
        Me.pnl_TaskTrayBackColor.TabIndex = 118
        '
        'btn_TaskTrayBackColor
        '
        Me.btn_TaskTrayBackColor.Location = New System.Drawing.Point(157, 91)
        Me.btn_TaskTrayBackColor.Name = "btn_TaskTrayBackColor"
        Me.btn_TaskTrayBackColor.Size = New System.Drawing.Size(57, 23)
        Me.btn_TaskTrayBackColor.TabIndex = 73
        Me.btn_TaskTrayBackColor.Text = "参照"
        Me.btn_TaskTrayBackColor.UseVisualStyleBackColor = True
        '
        'txt_TaskTrayBackColor
        '
        Me.txt_TaskTrayBackColor.Location = New System.Drawing.Point(83, 93)
        Me.txt_TaskTrayBackColor.MaxLength = 6
        Me.txt_TaskTrayBackColor.Name = "txt_TaskTrayBackColor"
        Me.txt_TaskTrayBackColor.Size = New System.Drawing.Size(68, 19)
        Me.txt_TaskTrayBackColor.TabIndex = 72
        Me.txt_TaskTrayBackColor.Text = "DDFFFF"
        '
        'lbl_TaskTray
        '
        Me.lbl_TaskTray.Location = New System.Drawing.Point(15, 27)
        Me.lbl_TaskTray.Name = "lbl_TaskTray"
        Me.lbl_TaskTray.Size = New System.Drawing.Size(109, 20)
        Me.lbl_TaskTray.TabIndex = 115
        Me.lbl_TaskTray.Text = "バルーンの透明度"
        Me.lbl_TaskTray.Values.ExtraText = ""
        Me.lbl_TaskTray.Values.Image = Nothing
        Me.lbl_TaskTray.Values.Text = "バルーンの透明度"
        '
        'nud_TaskTrayOpacity
        '
        Me.nud_TaskTrayOpacity.Location = New System.Drawing.Point(157, 24)
        Me.nud_TaskTrayOpacity.Name = "nud_TaskTrayOpacity"
        Me.nud_TaskTrayOpacity.Size = New System.Drawing.Size(57, 22)
        Me.nud_TaskTrayOpacity.TabIndex = 71
        Me.nud_TaskTrayOpacity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nud_TaskTrayOpacity.Value = New Decimal(New Integer() {90, 0, 0, 0})
        '
        'gpb_Reserve
        '
        Me.gpb_Reserve.Controls.Add(Me.lbl_ReserveRun)
        Me.gpb_Reserve.Controls.Add(Me.lbl_ReserveOpacity2)
        Me.gpb_Reserve.Controls.Add(Me.pnl_ReserveRunColor)
        Me.gpb_Reserve.Controls.Add(Me.btn_ReserveRunColor)
        Me.gpb_Reserve.Controls.Add(Me.txt_ReserveRunColor)
        Me.gpb_Reserve.Controls.Add(Me.lbl_ReserveOpacity)
        Me.gpb_Reserve.Controls.Add(Me.nud_ReserveOpacity)
        Me.gpb_Reserve.Location = New System.Drawing.Point(300, 23)
        Me.gpb_Reserve.Name = "gpb_Reserve"
        Me.gpb_Reserve.Size = New System.Drawing.Size(253, 125)
        Me.gpb_Reserve.TabIndex = 60
        Me.gpb_Reserve.TabStop = False
        Me.gpb_Reserve.Text = "予約情報"
        '
        'lbl_ReserveRun
        '
        Me.lbl_ReserveRun.Location = New System.Drawing.Point(15, 71)
        Me.lbl_ReserveRun.Name = "lbl_ReserveRun"
        Me.lbl_ReserveRun.Size = New System.Drawing.Size(159, 20)
        Me.lbl_ReserveRun.TabIndex = 120
        Me.lbl_ReserveRun.Text = "予約実行が無効の場合の色"
        Me.lbl_ReserveRun.Values.ExtraText = ""
        Me.lbl_ReserveRun.Values.Image = Nothing
        Me.lbl_ReserveRun.Values.Text = "予約実行が無効の場合の色"
        '
        'lbl_ReserveOpacity2
        '
        Me.lbl_ReserveOpacity2.Location = New System.Drawing.Point(73, 46)
        Me.lbl_ReserveOpacity2.Name = "lbl_ReserveOpacity2"
        Me.lbl_ReserveOpacity2.Size = New System.Drawing.Size(156, 20)
        Me.lbl_ReserveOpacity2.TabIndex = 119
        Me.lbl_ReserveOpacity2.Text = "(0で完全に透明、255まで)"
        Me.lbl_ReserveOpacity2.Values.ExtraText = ""
        Me.lbl_ReserveOpacity2.Values.Image = Nothing
        Me.lbl_ReserveOpacity2.Values.Text = "(0で完全に透明、255まで)"
        '
        'pnl_ReserveRunColor
        '
        Me.pnl_ReserveRunColor.BackColor = System.Drawing.Color.Gray
        Me.pnl_ReserveRunColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_ReserveRunColor.Location = New System.Drawing.Point(58, 93)
        Me.pnl_ReserveRunColor.Name = "pnl_ReserveRunColor"
        Me.pnl_ReserveRunColor.Size = New System.Drawing.Size(19, 19)
        Me.pnl_ReserveRunColor.TabIndex = 118
        '
        'btn_ReserveRunColor
        '
        Me.btn_ReserveRunColor.Location = New System.Drawing.Point(157, 91)
        Me.btn_ReserveRunColor.Name = "btn_ReserveRunColor"
        Me.btn_ReserveRunColor.Size = New System.Drawing.Size(57, 23)
        Me.btn_ReserveRunColor.TabIndex = 63
        Me.btn_ReserveRunColor.Text = "参照"
        Me.btn_ReserveRunColor.UseVisualStyleBackColor = True
        '
        'txt_ReserveRunColor
        '
        Me.txt_ReserveRunColor.Location = New System.Drawing.Point(83, 93)
        Me.txt_ReserveRunColor.MaxLength = 6
        Me.txt_ReserveRunColor.Name = "txt_ReserveRunColor"
        Me.txt_ReserveRunColor.Size = New System.Drawing.Size(68, 19)
        Me.txt_ReserveRunColor.TabIndex = 62
        Me.txt_ReserveRunColor.Text = "666666"
        '
        'lbl_ReserveOpacity
        '
        Me.lbl_ReserveOpacity.Location = New System.Drawing.Point(15, 27)
        Me.lbl_ReserveOpacity.Name = "lbl_ReserveOpacity"
        Me.lbl_ReserveOpacity.Size = New System.Drawing.Size(109, 20)
        Me.lbl_ReserveOpacity.TabIndex = 115
        Me.lbl_ReserveOpacity.Text = "予約情報の透明度"
        Me.lbl_ReserveOpacity.Values.ExtraText = ""
        Me.lbl_ReserveOpacity.Values.Image = Nothing
        Me.lbl_ReserveOpacity.Values.Text = "予約情報の透明度"
        '
        'nud_ReserveOpacity
        '
        Me.nud_ReserveOpacity.Location = New System.Drawing.Point(157, 24)
        Me.nud_ReserveOpacity.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nud_ReserveOpacity.Name = "nud_ReserveOpacity"
        Me.nud_ReserveOpacity.Size = New System.Drawing.Size(57, 22)
        Me.nud_ReserveOpacity.TabIndex = 61
        Me.nud_ReserveOpacity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nud_ReserveOpacity.Value = New Decimal(New Integer() {64, 0, 0, 0})
        '
        'gpb_Program
        '
        Me.gpb_Program.Controls.Add(Me.lbl_Title)
        Me.gpb_Program.Controls.Add(Me.fnt_Detail)
        Me.gpb_Program.Controls.Add(Me.nud_Detail)
        Me.gpb_Program.Controls.Add(Me.cbtn_Detail)
        Me.gpb_Program.Controls.Add(Me.chk_DetailBold)
        Me.gpb_Program.Controls.Add(Me.fnt_Title)
        Me.gpb_Program.Controls.Add(Me.nud_Title)
        Me.gpb_Program.Controls.Add(Me.cbtn_Title)
        Me.gpb_Program.Controls.Add(Me.chk_TitleBold)
        Me.gpb_Program.Controls.Add(Me.chk_IconVisible)
        Me.gpb_Program.Controls.Add(Me.chk_TimeVisible)
        Me.gpb_Program.Controls.Add(Me.rbo_MM)
        Me.gpb_Program.Controls.Add(Me.rbo_HHMM)
        Me.gpb_Program.Controls.Add(Me.chk_DetailVisible)
        Me.gpb_Program.Controls.Add(Me.fnt_Time)
        Me.gpb_Program.Controls.Add(Me.nud_Time)
        Me.gpb_Program.Controls.Add(Me.cbtn_Time)
        Me.gpb_Program.Controls.Add(Me.chk_TimeBold)
        Me.gpb_Program.Location = New System.Drawing.Point(26, 23)
        Me.gpb_Program.Name = "gpb_Program"
        Me.gpb_Program.Size = New System.Drawing.Size(253, 360)
        Me.gpb_Program.TabIndex = 41
        Me.gpb_Program.TabStop = False
        Me.gpb_Program.Text = "番組情報"
        '
        'lbl_Title
        '
        Me.lbl_Title.Location = New System.Drawing.Point(24, 156)
        Me.lbl_Title.Name = "lbl_Title"
        Me.lbl_Title.Size = New System.Drawing.Size(60, 20)
        Me.lbl_Title.TabIndex = 17
        Me.lbl_Title.Text = "タイトル"
        Me.lbl_Title.Values.ExtraText = ""
        Me.lbl_Title.Values.Image = Nothing
        Me.lbl_Title.Values.Text = "タイトル"
        '
        'fnt_Detail
        '
        Me.fnt_Detail.DropDownWidth = 200
        Me.fnt_Detail.FormattingEnabled = False
        Me.fnt_Detail.Location = New System.Drawing.Point(36, 264)
        Me.fnt_Detail.Name = "fnt_Detail"
        Me.fnt_Detail.Size = New System.Drawing.Size(102, 21)
        Me.fnt_Detail.TabIndex = 55
        Me.fnt_Detail.Text = "フォント"
        '
        'nud_Detail
        '
        Me.nud_Detail.Location = New System.Drawing.Point(36, 293)
        Me.nud_Detail.Name = "nud_Detail"
        Me.nud_Detail.Size = New System.Drawing.Size(44, 22)
        Me.nud_Detail.TabIndex = 57
        '
        'cbtn_Detail
        '
        Me.cbtn_Detail.Location = New System.Drawing.Point(86, 289)
        Me.cbtn_Detail.Name = "cbtn_Detail"
        Me.cbtn_Detail.SelectedColor = System.Drawing.Color.Gray
        Me.cbtn_Detail.Size = New System.Drawing.Size(98, 25)
        Me.cbtn_Detail.TabIndex = 58
        Me.cbtn_Detail.Text = "Color"
        Me.cbtn_Detail.Values.ExtraText = ""
        Me.cbtn_Detail.Values.Image = CType(resources.GetObject("cbtn_Detail.Values.Image"), System.Drawing.Image)
        Me.cbtn_Detail.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.cbtn_Detail.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.cbtn_Detail.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.cbtn_Detail.Values.Text = "Color"
        '
        'chk_DetailBold
        '
        Me.chk_DetailBold.Location = New System.Drawing.Point(144, 267)
        Me.chk_DetailBold.Name = "chk_DetailBold"
        Me.chk_DetailBold.Size = New System.Drawing.Size(48, 20)
        Me.chk_DetailBold.TabIndex = 56
        Me.chk_DetailBold.Text = "太字"
        Me.chk_DetailBold.Values.ExtraText = ""
        Me.chk_DetailBold.Values.Image = Nothing
        Me.chk_DetailBold.Values.Text = "太字"
        '
        'fnt_Title
        '
        Me.fnt_Title.DropDownWidth = 200
        Me.fnt_Title.FormattingEnabled = False
        Me.fnt_Title.Location = New System.Drawing.Point(36, 176)
        Me.fnt_Title.Name = "fnt_Title"
        Me.fnt_Title.Size = New System.Drawing.Size(102, 21)
        Me.fnt_Title.TabIndex = 50
        Me.fnt_Title.Text = "フォント"
        '
        'nud_Title
        '
        Me.nud_Title.Location = New System.Drawing.Point(36, 205)
        Me.nud_Title.Name = "nud_Title"
        Me.nud_Title.Size = New System.Drawing.Size(44, 22)
        Me.nud_Title.TabIndex = 52
        '
        'cbtn_Title
        '
        Me.cbtn_Title.Location = New System.Drawing.Point(86, 201)
        Me.cbtn_Title.Name = "cbtn_Title"
        Me.cbtn_Title.SelectedColor = System.Drawing.Color.RoyalBlue
        Me.cbtn_Title.Size = New System.Drawing.Size(98, 25)
        Me.cbtn_Title.TabIndex = 53
        Me.cbtn_Title.Text = "Color"
        Me.cbtn_Title.Values.ExtraText = ""
        Me.cbtn_Title.Values.Image = CType(resources.GetObject("cbtn_Title.Values.Image"), System.Drawing.Image)
        Me.cbtn_Title.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.cbtn_Title.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.cbtn_Title.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.cbtn_Title.Values.Text = "Color"
        '
        'chk_TitleBold
        '
        Me.chk_TitleBold.Checked = True
        Me.chk_TitleBold.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_TitleBold.Location = New System.Drawing.Point(144, 179)
        Me.chk_TitleBold.Name = "chk_TitleBold"
        Me.chk_TitleBold.Size = New System.Drawing.Size(48, 20)
        Me.chk_TitleBold.TabIndex = 51
        Me.chk_TitleBold.Text = "太字"
        Me.chk_TitleBold.Values.ExtraText = ""
        Me.chk_TitleBold.Values.Image = Nothing
        Me.chk_TitleBold.Values.Text = "太字"
        '
        'chk_IconVisible
        '
        Me.chk_IconVisible.Checked = True
        Me.chk_IconVisible.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_IconVisible.Location = New System.Drawing.Point(29, 27)
        Me.chk_IconVisible.Name = "chk_IconVisible"
        Me.chk_IconVisible.Size = New System.Drawing.Size(135, 20)
        Me.chk_IconVisible.TabIndex = 42
        Me.chk_IconVisible.Text = "アイコンを表示する"
        Me.chk_IconVisible.Values.ExtraText = ""
        Me.chk_IconVisible.Values.Image = Nothing
        Me.chk_IconVisible.Values.Text = "アイコンを表示する"
        '
        'chk_TimeVisible
        '
        Me.chk_TimeVisible.Checked = True
        Me.chk_TimeVisible.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_TimeVisible.Location = New System.Drawing.Point(29, 48)
        Me.chk_TimeVisible.Name = "chk_TimeVisible"
        Me.chk_TimeVisible.Size = New System.Drawing.Size(110, 20)
        Me.chk_TimeVisible.TabIndex = 43
        Me.chk_TimeVisible.Text = "時間を表示する"
        Me.chk_TimeVisible.Values.ExtraText = ""
        Me.chk_TimeVisible.Values.Image = Nothing
        Me.chk_TimeVisible.Values.Text = "時間を表示する"
        '
        'rbo_MM
        '
        Me.rbo_MM.Checked = True
        Me.rbo_MM.Location = New System.Drawing.Point(110, 70)
        Me.rbo_MM.Name = "rbo_MM"
        Me.rbo_MM.Size = New System.Drawing.Size(35, 20)
        Me.rbo_MM.TabIndex = 45
        Me.rbo_MM.Text = "分"
        Me.rbo_MM.Values.ExtraText = ""
        Me.rbo_MM.Values.Image = Nothing
        Me.rbo_MM.Values.Text = "分"
        '
        'rbo_HHMM
        '
        Me.rbo_HHMM.Location = New System.Drawing.Point(51, 70)
        Me.rbo_HHMM.Name = "rbo_HHMM"
        Me.rbo_HHMM.Size = New System.Drawing.Size(60, 20)
        Me.rbo_HHMM.TabIndex = 44
        Me.rbo_HHMM.Text = "時：分"
        Me.rbo_HHMM.Values.ExtraText = ""
        Me.rbo_HHMM.Values.Image = Nothing
        Me.rbo_HHMM.Values.Text = "時：分"
        '
        'chk_DetailVisible
        '
        Me.chk_DetailVisible.Checked = True
        Me.chk_DetailVisible.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_DetailVisible.Location = New System.Drawing.Point(29, 242)
        Me.chk_DetailVisible.Name = "chk_DetailVisible"
        Me.chk_DetailVisible.Size = New System.Drawing.Size(135, 20)
        Me.chk_DetailVisible.TabIndex = 54
        Me.chk_DetailVisible.Text = "番組説明を表示する"
        Me.chk_DetailVisible.Values.ExtraText = ""
        Me.chk_DetailVisible.Values.Image = Nothing
        Me.chk_DetailVisible.Values.Text = "番組説明を表示する"
        '
        'fnt_Time
        '
        Me.fnt_Time.DropDownWidth = 200
        Me.fnt_Time.FormattingEnabled = False
        Me.fnt_Time.Location = New System.Drawing.Point(36, 93)
        Me.fnt_Time.Name = "fnt_Time"
        Me.fnt_Time.Size = New System.Drawing.Size(102, 21)
        Me.fnt_Time.TabIndex = 46
        Me.fnt_Time.Text = "フォント"
        '
        'nud_Time
        '
        Me.nud_Time.Location = New System.Drawing.Point(36, 122)
        Me.nud_Time.Name = "nud_Time"
        Me.nud_Time.Size = New System.Drawing.Size(44, 22)
        Me.nud_Time.TabIndex = 48
        '
        'cbtn_Time
        '
        Me.cbtn_Time.Location = New System.Drawing.Point(86, 118)
        Me.cbtn_Time.Name = "cbtn_Time"
        Me.cbtn_Time.SelectedColor = System.Drawing.Color.Black
        Me.cbtn_Time.Size = New System.Drawing.Size(98, 25)
        Me.cbtn_Time.TabIndex = 49
        Me.cbtn_Time.Text = "Color"
        Me.cbtn_Time.Values.ExtraText = ""
        Me.cbtn_Time.Values.Image = CType(resources.GetObject("cbtn_Time.Values.Image"), System.Drawing.Image)
        Me.cbtn_Time.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.cbtn_Time.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.cbtn_Time.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.cbtn_Time.Values.Text = "Color"
        '
        'chk_TimeBold
        '
        Me.chk_TimeBold.Location = New System.Drawing.Point(144, 96)
        Me.chk_TimeBold.Name = "chk_TimeBold"
        Me.chk_TimeBold.Size = New System.Drawing.Size(48, 20)
        Me.chk_TimeBold.TabIndex = 47
        Me.chk_TimeBold.Text = "太字"
        Me.chk_TimeBold.Values.ExtraText = ""
        Me.chk_TimeBold.Values.Image = Nothing
        Me.chk_TimeBold.Values.Text = "太字"
        '
        'tab_Display2
        '
        Me.tab_Display2.Controls.Add(Me.gpb_MouseCursor)
        Me.tab_Display2.Controls.Add(Me.Label1)
        Me.tab_Display2.Controls.Add(Me.gpb_Time)
        Me.tab_Display2.Controls.Add(Me.gpb_Channel)
        Me.tab_Display2.Controls.Add(Me.gpb_Tab)
        Me.tab_Display2.Controls.Add(Me.gpb_TaskBar)
        Me.tab_Display2.Controls.Add(Me.gpb_ViewType)
        Me.tab_Display2.Controls.Add(Me.gpb_Width)
        Me.tab_Display2.Controls.Add(Me.gpb_WindowSize)
        Me.tab_Display2.Controls.Add(Me.gpb_FormStyle)
        Me.tab_Display2.Location = New System.Drawing.Point(4, 22)
        Me.tab_Display2.Name = "tab_Display2"
        Me.tab_Display2.Size = New System.Drawing.Size(584, 437)
        Me.tab_Display2.TabIndex = 5
        Me.tab_Display2.Text = "表示2"
        Me.tab_Display2.UseVisualStyleBackColor = True
        '
        'gpb_MouseCursor
        '
        Me.gpb_MouseCursor.Controls.Add(Me.chk_MouseCursor)
        Me.gpb_MouseCursor.Location = New System.Drawing.Point(303, 281)
        Me.gpb_MouseCursor.Name = "gpb_MouseCursor"
        Me.gpb_MouseCursor.Size = New System.Drawing.Size(253, 45)
        Me.gpb_MouseCursor.TabIndex = 160
        Me.gpb_MouseCursor.TabStop = False
        Me.gpb_MouseCursor.Text = "マウスカーソル"
        '
        'chk_MouseCursor
        '
        Me.chk_MouseCursor.Checked = True
        Me.chk_MouseCursor.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_MouseCursor.Location = New System.Drawing.Point(24, 18)
        Me.chk_MouseCursor.Name = "chk_MouseCursor"
        Me.chk_MouseCursor.Size = New System.Drawing.Size(196, 20)
        Me.chk_MouseCursor.TabIndex = 161
        Me.chk_MouseCursor.Text = "番組表上のカーソルを変更する"
        Me.chk_MouseCursor.Values.ExtraText = ""
        Me.chk_MouseCursor.Values.Image = Nothing
        Me.chk_MouseCursor.Values.Text = "番組表上のカーソルを変更する"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(312, 396)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(244, 12)
        Me.Label1.TabIndex = 151
        Me.Label1.Text = "※設定が変更できないところはまだ未実装です"
        Me.Label1.Visible = False
        '
        'gpb_Time
        '
        Me.gpb_Time.Controls.Add(Me.fnt_TimeLabel)
        Me.gpb_Time.Controls.Add(Me.nud_TimeLabel)
        Me.gpb_Time.Controls.Add(Me.chk_TimeLabel)
        Me.gpb_Time.Location = New System.Drawing.Point(303, 200)
        Me.gpb_Time.Name = "gpb_Time"
        Me.gpb_Time.Size = New System.Drawing.Size(253, 75)
        Me.gpb_Time.TabIndex = 150
        Me.gpb_Time.TabStop = False
        Me.gpb_Time.Text = "時間列 (左のラベル)"
        '
        'fnt_TimeLabel
        '
        Me.fnt_TimeLabel.DropDownWidth = 200
        Me.fnt_TimeLabel.FormattingEnabled = False
        Me.fnt_TimeLabel.Location = New System.Drawing.Point(24, 41)
        Me.fnt_TimeLabel.Name = "fnt_TimeLabel"
        Me.fnt_TimeLabel.Size = New System.Drawing.Size(102, 21)
        Me.fnt_TimeLabel.TabIndex = 152
        Me.fnt_TimeLabel.Text = "フォント"
        '
        'nud_TimeLabel
        '
        Me.nud_TimeLabel.Location = New System.Drawing.Point(132, 42)
        Me.nud_TimeLabel.Name = "nud_TimeLabel"
        Me.nud_TimeLabel.Size = New System.Drawing.Size(44, 22)
        Me.nud_TimeLabel.TabIndex = 153
        '
        'chk_TimeLabel
        '
        Me.chk_TimeLabel.Checked = True
        Me.chk_TimeLabel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_TimeLabel.Location = New System.Drawing.Point(24, 18)
        Me.chk_TimeLabel.Name = "chk_TimeLabel"
        Me.chk_TimeLabel.Size = New System.Drawing.Size(135, 20)
        Me.chk_TimeLabel.TabIndex = 151
        Me.chk_TimeLabel.Text = "予約情報を表示する"
        Me.chk_TimeLabel.Values.ExtraText = ""
        Me.chk_TimeLabel.Values.Image = Nothing
        Me.chk_TimeLabel.Values.Text = "予約情報を表示する"
        '
        'gpb_Channel
        '
        Me.gpb_Channel.Controls.Add(Me.fnt_ChannelLabel)
        Me.gpb_Channel.Controls.Add(Me.nud_ChannelLabel)
        Me.gpb_Channel.Controls.Add(Me.chk_ChannelLabelBR)
        Me.gpb_Channel.Controls.Add(Me.chk_ChannelLabel)
        Me.gpb_Channel.Location = New System.Drawing.Point(303, 84)
        Me.gpb_Channel.Name = "gpb_Channel"
        Me.gpb_Channel.Size = New System.Drawing.Size(253, 104)
        Me.gpb_Channel.TabIndex = 140
        Me.gpb_Channel.TabStop = False
        Me.gpb_Channel.Text = "チャンネル (上のラベル)"
        '
        'fnt_ChannelLabel
        '
        Me.fnt_ChannelLabel.DropDownWidth = 200
        Me.fnt_ChannelLabel.FormattingEnabled = False
        Me.fnt_ChannelLabel.Location = New System.Drawing.Point(24, 62)
        Me.fnt_ChannelLabel.Name = "fnt_ChannelLabel"
        Me.fnt_ChannelLabel.Size = New System.Drawing.Size(102, 21)
        Me.fnt_ChannelLabel.TabIndex = 143
        Me.fnt_ChannelLabel.Text = "フォント"
        '
        'nud_ChannelLabel
        '
        Me.nud_ChannelLabel.Location = New System.Drawing.Point(132, 63)
        Me.nud_ChannelLabel.Name = "nud_ChannelLabel"
        Me.nud_ChannelLabel.Size = New System.Drawing.Size(44, 22)
        Me.nud_ChannelLabel.TabIndex = 144
        '
        'chk_ChannelLabelBR
        '
        Me.chk_ChannelLabelBR.Location = New System.Drawing.Point(45, 40)
        Me.chk_ChannelLabelBR.Name = "chk_ChannelLabelBR"
        Me.chk_ChannelLabelBR.Size = New System.Drawing.Size(147, 20)
        Me.chk_ChannelLabelBR.TabIndex = 142
        Me.chk_ChannelLabelBR.Text = "表示する場合改行する"
        Me.chk_ChannelLabelBR.Values.ExtraText = ""
        Me.chk_ChannelLabelBR.Values.Image = Nothing
        Me.chk_ChannelLabelBR.Values.Text = "表示する場合改行する"
        '
        'chk_ChannelLabel
        '
        Me.chk_ChannelLabel.Location = New System.Drawing.Point(24, 18)
        Me.chk_ChannelLabel.Name = "chk_ChannelLabel"
        Me.chk_ChannelLabel.Size = New System.Drawing.Size(172, 20)
        Me.chk_ChannelLabel.TabIndex = 141
        Me.chk_ChannelLabel.Text = "チャンネル番号を表示する"
        Me.chk_ChannelLabel.Values.ExtraText = ""
        Me.chk_ChannelLabel.Values.Image = Nothing
        Me.chk_ChannelLabel.Values.Text = "チャンネル番号を表示する"
        '
        'gpb_Tab
        '
        Me.gpb_Tab.Controls.Add(Me.rbo_TabMulti)
        Me.gpb_Tab.Controls.Add(Me.rbo_TabScroll)
        Me.gpb_Tab.Location = New System.Drawing.Point(303, 25)
        Me.gpb_Tab.Name = "gpb_Tab"
        Me.gpb_Tab.Size = New System.Drawing.Size(253, 45)
        Me.gpb_Tab.TabIndex = 130
        Me.gpb_Tab.TabStop = False
        Me.gpb_Tab.Text = "タブが表示しきれない場合"
        '
        'rbo_TabMulti
        '
        Me.rbo_TabMulti.Checked = True
        Me.rbo_TabMulti.Location = New System.Drawing.Point(24, 19)
        Me.rbo_TabMulti.Name = "rbo_TabMulti"
        Me.rbo_TabMulti.Size = New System.Drawing.Size(60, 20)
        Me.rbo_TabMulti.TabIndex = 131
        Me.rbo_TabMulti.Text = "多段式"
        Me.rbo_TabMulti.Values.ExtraText = ""
        Me.rbo_TabMulti.Values.Image = Nothing
        Me.rbo_TabMulti.Values.Text = "多段式"
        '
        'rbo_TabScroll
        '
        Me.rbo_TabScroll.Location = New System.Drawing.Point(118, 19)
        Me.rbo_TabScroll.Name = "rbo_TabScroll"
        Me.rbo_TabScroll.Size = New System.Drawing.Size(84, 20)
        Me.rbo_TabScroll.TabIndex = 132
        Me.rbo_TabScroll.Text = "スクロール"
        Me.rbo_TabScroll.Values.ExtraText = ""
        Me.rbo_TabScroll.Values.Image = Nothing
        Me.rbo_TabScroll.Values.Text = "スクロール"
        '
        'gpb_TaskBar
        '
        Me.gpb_TaskBar.Controls.Add(Me.chk_TaskTray)
        Me.gpb_TaskBar.Controls.Add(Me.chk_TaskBar)
        Me.gpb_TaskBar.Location = New System.Drawing.Point(26, 204)
        Me.gpb_TaskBar.Name = "gpb_TaskBar"
        Me.gpb_TaskBar.Size = New System.Drawing.Size(241, 45)
        Me.gpb_TaskBar.TabIndex = 120
        Me.gpb_TaskBar.TabStop = False
        Me.gpb_TaskBar.Text = "タスクバー・タスクトレイの使用"
        '
        'chk_TaskTray
        '
        Me.chk_TaskTray.Checked = True
        Me.chk_TaskTray.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_TaskTray.Location = New System.Drawing.Point(118, 18)
        Me.chk_TaskTray.Name = "chk_TaskTray"
        Me.chk_TaskTray.Size = New System.Drawing.Size(98, 20)
        Me.chk_TaskTray.TabIndex = 122
        Me.chk_TaskTray.Text = "タスクトレイ"
        Me.chk_TaskTray.Values.ExtraText = ""
        Me.chk_TaskTray.Values.Image = Nothing
        Me.chk_TaskTray.Values.Text = "タスクトレイ"
        '
        'chk_TaskBar
        '
        Me.chk_TaskBar.Checked = True
        Me.chk_TaskBar.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_TaskBar.Location = New System.Drawing.Point(20, 18)
        Me.chk_TaskBar.Name = "chk_TaskBar"
        Me.chk_TaskBar.Size = New System.Drawing.Size(85, 20)
        Me.chk_TaskBar.TabIndex = 121
        Me.chk_TaskBar.Text = "タスクバー"
        Me.chk_TaskBar.Values.ExtraText = ""
        Me.chk_TaskBar.Values.Image = Nothing
        Me.chk_TaskBar.Values.Text = "タスクバー"
        '
        'gpb_ViewType
        '
        Me.gpb_ViewType.Controls.Add(Me.rbo_ViewTypeColumn)
        Me.gpb_ViewType.Controls.Add(Me.rbo_ViewTypeRow)
        Me.gpb_ViewType.Enabled = False
        Me.gpb_ViewType.Location = New System.Drawing.Point(26, 258)
        Me.gpb_ViewType.Name = "gpb_ViewType"
        Me.gpb_ViewType.Size = New System.Drawing.Size(241, 75)
        Me.gpb_ViewType.TabIndex = 110
        Me.gpb_ViewType.TabStop = False
        Me.gpb_ViewType.Text = "番組表表示方向"
        Me.gpb_ViewType.Visible = False
        '
        'rbo_ViewTypeColumn
        '
        Me.rbo_ViewTypeColumn.Checked = True
        Me.rbo_ViewTypeColumn.Location = New System.Drawing.Point(20, 23)
        Me.rbo_ViewTypeColumn.Name = "rbo_ViewTypeColumn"
        Me.rbo_ViewTypeColumn.Size = New System.Drawing.Size(109, 20)
        Me.rbo_ViewTypeColumn.TabIndex = 111
        Me.rbo_ViewTypeColumn.Text = "縦（新聞形式）"
        Me.rbo_ViewTypeColumn.Values.ExtraText = ""
        Me.rbo_ViewTypeColumn.Values.Image = Nothing
        Me.rbo_ViewTypeColumn.Values.Text = "縦（新聞形式）"
        '
        'rbo_ViewTypeRow
        '
        Me.rbo_ViewTypeRow.Location = New System.Drawing.Point(20, 45)
        Me.rbo_ViewTypeRow.Name = "rbo_ViewTypeRow"
        Me.rbo_ViewTypeRow.Size = New System.Drawing.Size(154, 20)
        Me.rbo_ViewTypeRow.TabIndex = 112
        Me.rbo_ViewTypeRow.Text = "横(ガントチャート形式)"
        Me.rbo_ViewTypeRow.Values.ExtraText = ""
        Me.rbo_ViewTypeRow.Values.Image = Nothing
        Me.rbo_ViewTypeRow.Values.Text = "横(ガントチャート形式)"
        '
        'gpb_Width
        '
        Me.gpb_Width.Controls.Add(Me.lbl_Width1min2)
        Me.gpb_Width.Controls.Add(Me.lbl_WidthChannel2)
        Me.gpb_Width.Controls.Add(Me.lbl_Width1min1)
        Me.gpb_Width.Controls.Add(Me.lbl_WidthChannel1)
        Me.gpb_Width.Controls.Add(Me.nud_Width1min)
        Me.gpb_Width.Controls.Add(Me.nud_WidthChannel)
        Me.gpb_Width.Location = New System.Drawing.Point(26, 110)
        Me.gpb_Width.Name = "gpb_Width"
        Me.gpb_Width.Size = New System.Drawing.Size(241, 79)
        Me.gpb_Width.TabIndex = 100
        Me.gpb_Width.TabStop = False
        Me.gpb_Width.Text = "表示幅"
        '
        'lbl_Width1min2
        '
        Me.lbl_Width1min2.Location = New System.Drawing.Point(172, 54)
        Me.lbl_Width1min2.Name = "lbl_Width1min2"
        Me.lbl_Width1min2.Size = New System.Drawing.Size(23, 20)
        Me.lbl_Width1min2.TabIndex = 5
        Me.lbl_Width1min2.Text = "px"
        Me.lbl_Width1min2.Values.ExtraText = ""
        Me.lbl_Width1min2.Values.Image = Nothing
        Me.lbl_Width1min2.Values.Text = "px"
        '
        'lbl_WidthChannel2
        '
        Me.lbl_WidthChannel2.Location = New System.Drawing.Point(181, 21)
        Me.lbl_WidthChannel2.Name = "lbl_WidthChannel2"
        Me.lbl_WidthChannel2.Size = New System.Drawing.Size(23, 20)
        Me.lbl_WidthChannel2.TabIndex = 4
        Me.lbl_WidthChannel2.Text = "px"
        Me.lbl_WidthChannel2.Values.ExtraText = ""
        Me.lbl_WidthChannel2.Values.Image = Nothing
        Me.lbl_WidthChannel2.Values.Text = "px"
        '
        'lbl_Width1min1
        '
        Me.lbl_Width1min1.Location = New System.Drawing.Point(20, 50)
        Me.lbl_Width1min1.Name = "lbl_Width1min1"
        Me.lbl_Width1min1.Size = New System.Drawing.Size(54, 20)
        Me.lbl_Width1min1.TabIndex = 3
        Me.lbl_Width1min1.Text = "1分の幅"
        Me.lbl_Width1min1.Values.ExtraText = ""
        Me.lbl_Width1min1.Values.Image = Nothing
        Me.lbl_Width1min1.Values.Text = "1分の幅"
        '
        'lbl_WidthChannel1
        '
        Me.lbl_WidthChannel1.Location = New System.Drawing.Point(20, 21)
        Me.lbl_WidthChannel1.Name = "lbl_WidthChannel1"
        Me.lbl_WidthChannel1.Size = New System.Drawing.Size(97, 20)
        Me.lbl_WidthChannel1.TabIndex = 2
        Me.lbl_WidthChannel1.Text = "チャンネルの幅"
        Me.lbl_WidthChannel1.Values.ExtraText = ""
        Me.lbl_WidthChannel1.Values.Image = Nothing
        Me.lbl_WidthChannel1.Values.Text = "チャンネルの幅"
        '
        'nud_Width1min
        '
        Me.nud_Width1min.Location = New System.Drawing.Point(120, 50)
        Me.nud_Width1min.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.nud_Width1min.Name = "nud_Width1min"
        Me.nud_Width1min.Size = New System.Drawing.Size(44, 22)
        Me.nud_Width1min.TabIndex = 102
        Me.nud_Width1min.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nud_Width1min.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'nud_WidthChannel
        '
        Me.nud_WidthChannel.Location = New System.Drawing.Point(120, 18)
        Me.nud_WidthChannel.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.nud_WidthChannel.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.nud_WidthChannel.Name = "nud_WidthChannel"
        Me.nud_WidthChannel.Size = New System.Drawing.Size(53, 22)
        Me.nud_WidthChannel.TabIndex = 101
        Me.nud_WidthChannel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nud_WidthChannel.Value = New Decimal(New Integer() {110, 0, 0, 0})
        '
        'gpb_WindowSize
        '
        Me.gpb_WindowSize.Controls.Add(Me.lbl_WindowSize1)
        Me.gpb_WindowSize.Controls.Add(Me.rbo_WindowSizeRecord)
        Me.gpb_WindowSize.Controls.Add(Me.rdo_WindowSizeFix)
        Me.gpb_WindowSize.Controls.Add(Me.nud_WindowSizeHeight)
        Me.gpb_WindowSize.Controls.Add(Me.nud_WindowSizeWidth)
        Me.gpb_WindowSize.Controls.Add(Me.lbl_WindowSize2)
        Me.gpb_WindowSize.Location = New System.Drawing.Point(26, 24)
        Me.gpb_WindowSize.Name = "gpb_WindowSize"
        Me.gpb_WindowSize.Size = New System.Drawing.Size(241, 75)
        Me.gpb_WindowSize.TabIndex = 90
        Me.gpb_WindowSize.TabStop = False
        Me.gpb_WindowSize.Text = "起動時ウィンドウサイズ"
        '
        'lbl_WindowSize1
        '
        Me.lbl_WindowSize1.Location = New System.Drawing.Point(150, 45)
        Me.lbl_WindowSize1.Name = "lbl_WindowSize1"
        Me.lbl_WindowSize1.Size = New System.Drawing.Size(23, 20)
        Me.lbl_WindowSize1.TabIndex = 5
        Me.lbl_WindowSize1.Text = "縦"
        Me.lbl_WindowSize1.Values.ExtraText = ""
        Me.lbl_WindowSize1.Values.Image = Nothing
        Me.lbl_WindowSize1.Values.Text = "縦"
        '
        'rbo_WindowSizeRecord
        '
        Me.rbo_WindowSizeRecord.Checked = True
        Me.rbo_WindowSizeRecord.Location = New System.Drawing.Point(20, 23)
        Me.rbo_WindowSizeRecord.Name = "rbo_WindowSizeRecord"
        Me.rbo_WindowSizeRecord.Size = New System.Drawing.Size(97, 20)
        Me.rbo_WindowSizeRecord.TabIndex = 91
        Me.rbo_WindowSizeRecord.Text = "終了時に記憶"
        Me.rbo_WindowSizeRecord.Values.ExtraText = ""
        Me.rbo_WindowSizeRecord.Values.Image = Nothing
        Me.rbo_WindowSizeRecord.Values.Text = "終了時に記憶"
        '
        'rdo_WindowSizeFix
        '
        Me.rdo_WindowSizeFix.Location = New System.Drawing.Point(20, 45)
        Me.rdo_WindowSizeFix.Name = "rdo_WindowSizeFix"
        Me.rdo_WindowSizeFix.Size = New System.Drawing.Size(47, 20)
        Me.rdo_WindowSizeFix.TabIndex = 92
        Me.rdo_WindowSizeFix.Text = "固定"
        Me.rdo_WindowSizeFix.Values.ExtraText = ""
        Me.rdo_WindowSizeFix.Values.Image = Nothing
        Me.rdo_WindowSizeFix.Values.Text = "固定"
        '
        'nud_WindowSizeHeight
        '
        Me.nud_WindowSizeHeight.Location = New System.Drawing.Point(178, 44)
        Me.nud_WindowSizeHeight.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.nud_WindowSizeHeight.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nud_WindowSizeHeight.Name = "nud_WindowSizeHeight"
        Me.nud_WindowSizeHeight.Size = New System.Drawing.Size(50, 22)
        Me.nud_WindowSizeHeight.TabIndex = 94
        Me.nud_WindowSizeHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nud_WindowSizeHeight.Value = New Decimal(New Integer() {600, 0, 0, 0})
        '
        'nud_WindowSizeWidth
        '
        Me.nud_WindowSizeWidth.Location = New System.Drawing.Point(94, 44)
        Me.nud_WindowSizeWidth.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.nud_WindowSizeWidth.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nud_WindowSizeWidth.Name = "nud_WindowSizeWidth"
        Me.nud_WindowSizeWidth.Size = New System.Drawing.Size(50, 22)
        Me.nud_WindowSizeWidth.TabIndex = 93
        Me.nud_WindowSizeWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nud_WindowSizeWidth.Value = New Decimal(New Integer() {800, 0, 0, 0})
        '
        'lbl_WindowSize2
        '
        Me.lbl_WindowSize2.Location = New System.Drawing.Point(67, 45)
        Me.lbl_WindowSize2.Name = "lbl_WindowSize2"
        Me.lbl_WindowSize2.Size = New System.Drawing.Size(23, 20)
        Me.lbl_WindowSize2.TabIndex = 6
        Me.lbl_WindowSize2.Text = "横"
        Me.lbl_WindowSize2.Values.ExtraText = ""
        Me.lbl_WindowSize2.Values.Image = Nothing
        Me.lbl_WindowSize2.Values.Text = "横"
        '
        'gpb_FormStyle
        '
        Me.gpb_FormStyle.Controls.Add(Me.rbo_FormStyleSystem)
        Me.gpb_FormStyle.Controls.Add(Me.rbo_FormStyle2007)
        Me.gpb_FormStyle.Enabled = False
        Me.gpb_FormStyle.Location = New System.Drawing.Point(303, 332)
        Me.gpb_FormStyle.Name = "gpb_FormStyle"
        Me.gpb_FormStyle.Size = New System.Drawing.Size(241, 45)
        Me.gpb_FormStyle.TabIndex = 80
        Me.gpb_FormStyle.TabStop = False
        Me.gpb_FormStyle.Text = "ウィンドウ枠スタイル"
        Me.gpb_FormStyle.Visible = False
        '
        'rbo_FormStyleSystem
        '
        Me.rbo_FormStyleSystem.Checked = True
        Me.rbo_FormStyleSystem.Location = New System.Drawing.Point(20, 19)
        Me.rbo_FormStyleSystem.Name = "rbo_FormStyleSystem"
        Me.rbo_FormStyleSystem.Size = New System.Drawing.Size(62, 20)
        Me.rbo_FormStyleSystem.TabIndex = 81
        Me.rbo_FormStyleSystem.Text = "System"
        Me.rbo_FormStyleSystem.Values.ExtraText = ""
        Me.rbo_FormStyleSystem.Values.Image = Nothing
        Me.rbo_FormStyleSystem.Values.Text = "System"
        '
        'rbo_FormStyle2007
        '
        Me.rbo_FormStyle2007.Location = New System.Drawing.Point(86, 19)
        Me.rbo_FormStyle2007.Name = "rbo_FormStyle2007"
        Me.rbo_FormStyle2007.Size = New System.Drawing.Size(94, 20)
        Me.rbo_FormStyle2007.TabIndex = 82
        Me.rbo_FormStyle2007.Text = "Office2007風"
        Me.rbo_FormStyle2007.Values.ExtraText = ""
        Me.rbo_FormStyle2007.Values.Image = Nothing
        Me.rbo_FormStyle2007.Values.Text = "Office2007風"
        '
        'tab_Action
        '
        Me.tab_Action.Controls.Add(Me.cmb_ReservedClick)
        Me.tab_Action.Controls.Add(Me.lbl_ReservedClick)
        Me.tab_Action.Controls.Add(Me.chk_StartupGetEpgOnce)
        Me.tab_Action.Controls.Add(Me.nud_TaskTrayPopup)
        Me.tab_Action.Controls.Add(Me.nud_Popup)
        Me.tab_Action.Controls.Add(Me.nud_FileDelete)
        Me.tab_Action.Controls.Add(Me.cmb_GetEpgDays)
        Me.tab_Action.Controls.Add(Me.KryptonLabel5)
        Me.tab_Action.Controls.Add(Me.KryptonLabel4)
        Me.tab_Action.Controls.Add(Me.chk_ActEpgGetRec)
        Me.tab_Action.Controls.Add(Me.chk_StartupGetRec)
        Me.tab_Action.Controls.Add(Me.chk_ScrollInertia)
        Me.tab_Action.Controls.Add(Me.chk_FinishMessage)
        Me.tab_Action.Controls.Add(Me.lbl_ScheduleGet2)
        Me.tab_Action.Controls.Add(Me.txt_ScheduleGet)
        Me.tab_Action.Controls.Add(Me.lbl_ScheduleGet)
        Me.tab_Action.Controls.Add(Me.lbl_TaskTrayPopup2)
        Me.tab_Action.Controls.Add(Me.lbl_TaskTrayPopup)
        Me.tab_Action.Controls.Add(Me.cmb_ProgramClick)
        Me.tab_Action.Controls.Add(Me.lbl_ProgramClick)
        Me.tab_Action.Controls.Add(Me.chk_StartupGetEpg)
        Me.tab_Action.Controls.Add(Me.nud_AutoDataGet)
        Me.tab_Action.Controls.Add(Me.lbl_AutoDataGet)
        Me.tab_Action.Controls.Add(Me.lbl_Warning)
        Me.tab_Action.Controls.Add(Me.lbl_ToolTipＤｅｌTime)
        Me.tab_Action.Controls.Add(Me.nud_ToolTipDelTime)
        Me.tab_Action.Controls.Add(Me.lbl_Popup1)
        Me.tab_Action.Controls.Add(Me.lbl_Popup2)
        Me.tab_Action.Controls.Add(Me.lbl_FileDelete2)
        Me.tab_Action.Controls.Add(Me.lbl_Tooltip)
        Me.tab_Action.Controls.Add(Me.nud_ToolTipTime)
        Me.tab_Action.Controls.Add(Me.chk_ToolTip)
        Me.tab_Action.Controls.Add(Me.chk_Scroll)
        Me.tab_Action.Controls.Add(Me.lbl_FileDelete1)
        Me.tab_Action.Location = New System.Drawing.Point(4, 22)
        Me.tab_Action.Name = "tab_Action"
        Me.tab_Action.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Action.Size = New System.Drawing.Size(584, 437)
        Me.tab_Action.TabIndex = 3
        Me.tab_Action.Text = "動作"
        Me.tab_Action.UseVisualStyleBackColor = True
        '
        'cmb_ReservedClick
        '
        Me.cmb_ReservedClick.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ReservedClick.DropDownWidth = 102
        Me.cmb_ReservedClick.FormattingEnabled = False
        Me.cmb_ReservedClick.Location = New System.Drawing.Point(232, 319)
        Me.cmb_ReservedClick.Name = "cmb_ReservedClick"
        Me.cmb_ReservedClick.Size = New System.Drawing.Size(170, 21)
        Me.cmb_ReservedClick.TabIndex = 216
        '
        'lbl_ReservedClick
        '
        Me.lbl_ReservedClick.Location = New System.Drawing.Point(36, 319)
        Me.lbl_ReservedClick.Name = "lbl_ReservedClick"
        Me.lbl_ReservedClick.Size = New System.Drawing.Size(196, 20)
        Me.lbl_ReservedClick.TabIndex = 223
        Me.lbl_ReservedClick.Text = "予約情報ダブルクリック時の動作"
        Me.lbl_ReservedClick.Values.ExtraText = ""
        Me.lbl_ReservedClick.Values.Image = Nothing
        Me.lbl_ReservedClick.Values.Text = "予約情報ダブルクリック時の動作"
        '
        'chk_StartupGetEpgOnce
        '
        Me.chk_StartupGetEpgOnce.Location = New System.Drawing.Point(263, 147)
        Me.chk_StartupGetEpgOnce.Name = "chk_StartupGetEpgOnce"
        Me.chk_StartupGetEpgOnce.Size = New System.Drawing.Size(160, 20)
        Me.chk_StartupGetEpgOnce.TabIndex = 208
        Me.chk_StartupGetEpgOnce.Text = "起動時取得は1日1回のみ"
        Me.chk_StartupGetEpgOnce.Values.ExtraText = ""
        Me.chk_StartupGetEpgOnce.Values.Image = Nothing
        Me.chk_StartupGetEpgOnce.Values.Text = "起動時取得は1日1回のみ"
        '
        'nud_TaskTrayPopup
        '
        Me.nud_TaskTrayPopup.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nud_TaskTrayPopup.Location = New System.Drawing.Point(314, 119)
        Me.nud_TaskTrayPopup.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nud_TaskTrayPopup.Name = "nud_TaskTrayPopup"
        Me.nud_TaskTrayPopup.Size = New System.Drawing.Size(55, 22)
        Me.nud_TaskTrayPopup.TabIndex = 206
        Me.nud_TaskTrayPopup.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nud_Popup
        '
        Me.nud_Popup.Location = New System.Drawing.Point(101, 267)
        Me.nud_Popup.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.nud_Popup.Name = "nud_Popup"
        Me.nud_Popup.Size = New System.Drawing.Size(48, 22)
        Me.nud_Popup.TabIndex = 214
        Me.nud_Popup.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nud_FileDelete
        '
        Me.nud_FileDelete.Location = New System.Drawing.Point(101, 243)
        Me.nud_FileDelete.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nud_FileDelete.Name = "nud_FileDelete"
        Me.nud_FileDelete.Size = New System.Drawing.Size(48, 22)
        Me.nud_FileDelete.TabIndex = 213
        Me.nud_FileDelete.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmb_GetEpgDays
        '
        Me.cmb_GetEpgDays.DropDownWidth = 102
        Me.cmb_GetEpgDays.FormattingEnabled = False
        Me.cmb_GetEpgDays.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8"})
        Me.cmb_GetEpgDays.Location = New System.Drawing.Point(148, 219)
        Me.cmb_GetEpgDays.Name = "cmb_GetEpgDays"
        Me.cmb_GetEpgDays.Size = New System.Drawing.Size(44, 21)
        Me.cmb_GetEpgDays.TabIndex = 212
        '
        'KryptonLabel5
        '
        Me.KryptonLabel5.Location = New System.Drawing.Point(197, 220)
        Me.KryptonLabel5.Name = "KryptonLabel5"
        Me.KryptonLabel5.Size = New System.Drawing.Size(154, 20)
        Me.KryptonLabel5.TabIndex = 220
        Me.KryptonLabel5.Text = "日　(対応プラグインのみ)"
        Me.KryptonLabel5.Values.ExtraText = ""
        Me.KryptonLabel5.Values.Image = Nothing
        Me.KryptonLabel5.Values.Text = "日　(対応プラグインのみ)"
        '
        'KryptonLabel4
        '
        Me.KryptonLabel4.Location = New System.Drawing.Point(36, 219)
        Me.KryptonLabel4.Name = "KryptonLabel4"
        Me.KryptonLabel4.Size = New System.Drawing.Size(97, 20)
        Me.KryptonLabel4.TabIndex = 218
        Me.KryptonLabel4.Text = "番組表取得日数"
        Me.KryptonLabel4.Values.ExtraText = ""
        Me.KryptonLabel4.Values.Image = Nothing
        Me.KryptonLabel4.Values.Text = "番組表取得日数"
        '
        'chk_ActEpgGetRec
        '
        Me.chk_ActEpgGetRec.Location = New System.Drawing.Point(263, 171)
        Me.chk_ActEpgGetRec.Name = "chk_ActEpgGetRec"
        Me.chk_ActEpgGetRec.Size = New System.Drawing.Size(308, 20)
        Me.chk_ActEpgGetRec.TabIndex = 210
        Me.chk_ActEpgGetRec.Text = "番組アクション時にレコーダーデータを再取得する"
        Me.chk_ActEpgGetRec.Values.ExtraText = ""
        Me.chk_ActEpgGetRec.Values.Image = Nothing
        Me.chk_ActEpgGetRec.Values.Text = "番組アクション時にレコーダーデータを再取得する"
        '
        'chk_StartupGetRec
        '
        Me.chk_StartupGetRec.Location = New System.Drawing.Point(36, 171)
        Me.chk_StartupGetRec.Name = "chk_StartupGetRec"
        Me.chk_StartupGetRec.Size = New System.Drawing.Size(234, 20)
        Me.chk_StartupGetRec.TabIndex = 209
        Me.chk_StartupGetRec.Text = "起動時にレコーダーデータを取得する"
        Me.chk_StartupGetRec.Values.ExtraText = ""
        Me.chk_StartupGetRec.Values.Image = Nothing
        Me.chk_StartupGetRec.Values.Text = "起動時にレコーダーデータを取得する"
        '
        'chk_ScrollInertia
        '
        Me.chk_ScrollInertia.Checked = True
        Me.chk_ScrollInertia.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_ScrollInertia.Location = New System.Drawing.Point(217, 24)
        Me.chk_ScrollInertia.Name = "chk_ScrollInertia"
        Me.chk_ScrollInertia.Size = New System.Drawing.Size(282, 20)
        Me.chk_ScrollInertia.TabIndex = 202
        Me.chk_ScrollInertia.Text = "慣性を有効にする(Core2DuoクラスのCPU推奨)"
        Me.chk_ScrollInertia.Values.ExtraText = ""
        Me.chk_ScrollInertia.Values.Image = Nothing
        Me.chk_ScrollInertia.Values.Text = "慣性を有効にする(Core2DuoクラスのCPU推奨)"
        '
        'chk_FinishMessage
        '
        Me.chk_FinishMessage.Checked = True
        Me.chk_FinishMessage.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_FinishMessage.Location = New System.Drawing.Point(36, 195)
        Me.chk_FinishMessage.Name = "chk_FinishMessage"
        Me.chk_FinishMessage.Size = New System.Drawing.Size(332, 20)
        Me.chk_FinishMessage.TabIndex = 211
        Me.chk_FinishMessage.Text = "データ取得完了時にダイアログメッセージを表示しない"
        Me.chk_FinishMessage.Values.ExtraText = ""
        Me.chk_FinishMessage.Values.Image = Nothing
        Me.chk_FinishMessage.Values.Text = "データ取得完了時にダイアログメッセージを表示しない"
        '
        'lbl_ScheduleGet2
        '
        Me.lbl_ScheduleGet2.Location = New System.Drawing.Point(137, 346)
        Me.lbl_ScheduleGet2.Name = "lbl_ScheduleGet2"
        Me.lbl_ScheduleGet2.Size = New System.Drawing.Size(122, 20)
        Me.lbl_ScheduleGet2.TabIndex = 213
        Me.lbl_ScheduleGet2.Text = "にデータを取得する"
        Me.lbl_ScheduleGet2.Values.ExtraText = ""
        Me.lbl_ScheduleGet2.Values.Image = Nothing
        Me.lbl_ScheduleGet2.Values.Text = "にデータを取得する"
        '
        'txt_ScheduleGet
        '
        Me.txt_ScheduleGet.Culture = New System.Globalization.CultureInfo("ja-JP")
        Me.txt_ScheduleGet.Location = New System.Drawing.Point(77, 344)
        Me.txt_ScheduleGet.Mask = "00:00"
        Me.txt_ScheduleGet.Name = "txt_ScheduleGet"
        Me.txt_ScheduleGet.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.txt_ScheduleGet.Size = New System.Drawing.Size(50, 20)
        Me.txt_ScheduleGet.TabIndex = 218
        Me.txt_ScheduleGet.Text = "  :"
        Me.txt_ScheduleGet.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_ScheduleGet
        '
        Me.lbl_ScheduleGet.Location = New System.Drawing.Point(36, 346)
        Me.lbl_ScheduleGet.Name = "lbl_ScheduleGet"
        Me.lbl_ScheduleGet.Size = New System.Drawing.Size(35, 20)
        Me.lbl_ScheduleGet.TabIndex = 211
        Me.lbl_ScheduleGet.Text = "毎日"
        Me.lbl_ScheduleGet.Values.ExtraText = ""
        Me.lbl_ScheduleGet.Values.Image = Nothing
        Me.lbl_ScheduleGet.Values.Text = "毎日"
        '
        'lbl_TaskTrayPopup2
        '
        Me.lbl_TaskTrayPopup2.Location = New System.Drawing.Point(377, 121)
        Me.lbl_TaskTrayPopup2.Name = "lbl_TaskTrayPopup2"
        Me.lbl_TaskTrayPopup2.Size = New System.Drawing.Size(210, 20)
        Me.lbl_TaskTrayPopup2.TabIndex = 116
        Me.lbl_TaskTrayPopup2.Text = "(0の場合クリックするまで消えない)"
        Me.lbl_TaskTrayPopup2.Values.ExtraText = ""
        Me.lbl_TaskTrayPopup2.Values.Image = Nothing
        Me.lbl_TaskTrayPopup2.Values.Text = "(0の場合クリックするまで消えない)"
        '
        'lbl_TaskTrayPopup
        '
        Me.lbl_TaskTrayPopup.Location = New System.Drawing.Point(36, 119)
        Me.lbl_TaskTrayPopup.Name = "lbl_TaskTrayPopup"
        Me.lbl_TaskTrayPopup.Size = New System.Drawing.Size(319, 20)
        Me.lbl_TaskTrayPopup.TabIndex = 114
        Me.lbl_TaskTrayPopup.Text = "タスクトレイクリック時ポップアップを表示時間ミリ秒"
        Me.lbl_TaskTrayPopup.Values.ExtraText = ""
        Me.lbl_TaskTrayPopup.Values.Image = Nothing
        Me.lbl_TaskTrayPopup.Values.Text = "タスクトレイクリック時ポップアップを表示時間ミリ秒"
        '
        'cmb_ProgramClick
        '
        Me.cmb_ProgramClick.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ProgramClick.DropDownWidth = 102
        Me.cmb_ProgramClick.FormattingEnabled = False
        Me.cmb_ProgramClick.Location = New System.Drawing.Point(232, 292)
        Me.cmb_ProgramClick.Name = "cmb_ProgramClick"
        Me.cmb_ProgramClick.Size = New System.Drawing.Size(170, 21)
        Me.cmb_ProgramClick.TabIndex = 215
        '
        'lbl_ProgramClick
        '
        Me.lbl_ProgramClick.Location = New System.Drawing.Point(36, 293)
        Me.lbl_ProgramClick.Name = "lbl_ProgramClick"
        Me.lbl_ProgramClick.Size = New System.Drawing.Size(196, 20)
        Me.lbl_ProgramClick.TabIndex = 112
        Me.lbl_ProgramClick.Text = "番組情報ダブルクリック時の動作"
        Me.lbl_ProgramClick.Values.ExtraText = ""
        Me.lbl_ProgramClick.Values.Image = Nothing
        Me.lbl_ProgramClick.Values.Text = "番組情報ダブルクリック時の動作"
        '
        'chk_StartupGetEpg
        '
        Me.chk_StartupGetEpg.Location = New System.Drawing.Point(36, 146)
        Me.chk_StartupGetEpg.Name = "chk_StartupGetEpg"
        Me.chk_StartupGetEpg.Size = New System.Drawing.Size(209, 20)
        Me.chk_StartupGetEpg.TabIndex = 207
        Me.chk_StartupGetEpg.Text = "起動時に番組表データを取得する"
        Me.chk_StartupGetEpg.Values.ExtraText = ""
        Me.chk_StartupGetEpg.Values.Image = Nothing
        Me.chk_StartupGetEpg.Values.Text = "起動時に番組表データを取得する"
        '
        'nud_AutoDataGet
        '
        Me.nud_AutoDataGet.Enabled = False
        Me.nud_AutoDataGet.Location = New System.Drawing.Point(41, 372)
        Me.nud_AutoDataGet.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.nud_AutoDataGet.Name = "nud_AutoDataGet"
        Me.nud_AutoDataGet.Size = New System.Drawing.Size(48, 22)
        Me.nud_AutoDataGet.TabIndex = 217
        Me.nud_AutoDataGet.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nud_AutoDataGet.Visible = False
        '
        'lbl_AutoDataGet
        '
        Me.lbl_AutoDataGet.Location = New System.Drawing.Point(96, 373)
        Me.lbl_AutoDataGet.Name = "lbl_AutoDataGet"
        Me.lbl_AutoDataGet.Size = New System.Drawing.Size(272, 20)
        Me.lbl_AutoDataGet.TabIndex = 109
        Me.lbl_AutoDataGet.Text = "分ごとに最新データを取得する(0は取得しない)"
        Me.lbl_AutoDataGet.Values.ExtraText = ""
        Me.lbl_AutoDataGet.Values.Image = Nothing
        Me.lbl_AutoDataGet.Values.Text = "分ごとに最新データを取得する(0は取得しない)"
        Me.lbl_AutoDataGet.Visible = False
        '
        'lbl_Warning
        '
        Me.lbl_Warning.AutoSize = True
        Me.lbl_Warning.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_Warning.ForeColor = System.Drawing.Color.Red
        Me.lbl_Warning.Location = New System.Drawing.Point(327, 408)
        Me.lbl_Warning.Name = "lbl_Warning"
        Me.lbl_Warning.Size = New System.Drawing.Size(244, 12)
        Me.lbl_Warning.TabIndex = 108
        Me.lbl_Warning.Text = "※設定が変更できないところはまだ未実装です"
        Me.lbl_Warning.Visible = False
        '
        'lbl_ToolTipＤｅｌTime
        '
        Me.lbl_ToolTipＤｅｌTime.Location = New System.Drawing.Point(51, 92)
        Me.lbl_ToolTipＤｅｌTime.Name = "lbl_ToolTipＤｅｌTime"
        Me.lbl_ToolTipＤｅｌTime.Size = New System.Drawing.Size(208, 20)
        Me.lbl_ToolTipＤｅｌTime.TabIndex = 11
        Me.lbl_ToolTipＤｅｌTime.Text = "ツールチップを表示する時間ミリ秒"
        Me.lbl_ToolTipＤｅｌTime.Values.ExtraText = ""
        Me.lbl_ToolTipＤｅｌTime.Values.Image = Nothing
        Me.lbl_ToolTipＤｅｌTime.Values.Text = "ツールチップを表示する時間ミリ秒"
        '
        'nud_ToolTipDelTime
        '
        Me.nud_ToolTipDelTime.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nud_ToolTipDelTime.Location = New System.Drawing.Point(272, 92)
        Me.nud_ToolTipDelTime.Maximum = New Decimal(New Integer() {30000, 0, 0, 0})
        Me.nud_ToolTipDelTime.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nud_ToolTipDelTime.Name = "nud_ToolTipDelTime"
        Me.nud_ToolTipDelTime.Size = New System.Drawing.Size(55, 22)
        Me.nud_ToolTipDelTime.TabIndex = 205
        Me.nud_ToolTipDelTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nud_ToolTipDelTime.Value = New Decimal(New Integer() {5000, 0, 0, 0})
        '
        'lbl_Popup1
        '
        Me.lbl_Popup1.Location = New System.Drawing.Point(36, 267)
        Me.lbl_Popup1.Name = "lbl_Popup1"
        Me.lbl_Popup1.Size = New System.Drawing.Size(48, 20)
        Me.lbl_Popup1.TabIndex = 7
        Me.lbl_Popup1.Text = "予約前"
        Me.lbl_Popup1.Values.ExtraText = ""
        Me.lbl_Popup1.Values.Image = Nothing
        Me.lbl_Popup1.Values.Text = "予約前"
        '
        'lbl_Popup2
        '
        Me.lbl_Popup2.Location = New System.Drawing.Point(155, 268)
        Me.lbl_Popup2.Name = "lbl_Popup2"
        Me.lbl_Popup2.Size = New System.Drawing.Size(337, 20)
        Me.lbl_Popup2.TabIndex = 9
        Me.lbl_Popup2.Text = "分前にポップアップメッセージを表示 (0の場合表示しない)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lbl_Popup2.Values.ExtraText = ""
        Me.lbl_Popup2.Values.Image = Nothing
        Me.lbl_Popup2.Values.Text = "分前にポップアップメッセージを表示 (0の場合表示しない)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lbl_FileDelete2
        '
        Me.lbl_FileDelete2.Location = New System.Drawing.Point(155, 244)
        Me.lbl_FileDelete2.Name = "lbl_FileDelete2"
        Me.lbl_FileDelete2.Size = New System.Drawing.Size(300, 20)
        Me.lbl_FileDelete2.TabIndex = 6
        Me.lbl_FileDelete2.Text = "日以前の番組データを全て削除 (0の場合削除しない)"
        Me.lbl_FileDelete2.Values.ExtraText = ""
        Me.lbl_FileDelete2.Values.Image = Nothing
        Me.lbl_FileDelete2.Values.Text = "日以前の番組データを全て削除 (0の場合削除しない)"
        '
        'lbl_Tooltip
        '
        Me.lbl_Tooltip.Location = New System.Drawing.Point(51, 70)
        Me.lbl_Tooltip.Name = "lbl_Tooltip"
        Me.lbl_Tooltip.Size = New System.Drawing.Size(208, 20)
        Me.lbl_Tooltip.TabIndex = 2
        Me.lbl_Tooltip.Text = "ツールチップを表示開始するミリ秒"
        Me.lbl_Tooltip.Values.ExtraText = ""
        Me.lbl_Tooltip.Values.Image = Nothing
        Me.lbl_Tooltip.Values.Text = "ツールチップを表示開始するミリ秒"
        '
        'nud_ToolTipTime
        '
        Me.nud_ToolTipTime.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nud_ToolTipTime.Location = New System.Drawing.Point(272, 69)
        Me.nud_ToolTipTime.Maximum = New Decimal(New Integer() {30000, 0, 0, 0})
        Me.nud_ToolTipTime.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nud_ToolTipTime.Name = "nud_ToolTipTime"
        Me.nud_ToolTipTime.Size = New System.Drawing.Size(55, 22)
        Me.nud_ToolTipTime.TabIndex = 204
        Me.nud_ToolTipTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nud_ToolTipTime.Value = New Decimal(New Integer() {500, 0, 0, 0})
        '
        'chk_ToolTip
        '
        Me.chk_ToolTip.Checked = True
        Me.chk_ToolTip.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_ToolTip.Location = New System.Drawing.Point(36, 48)
        Me.chk_ToolTip.Name = "chk_ToolTip"
        Me.chk_ToolTip.Size = New System.Drawing.Size(320, 20)
        Me.chk_ToolTip.TabIndex = 203
        Me.chk_ToolTip.Text = "マウスクリック時に番組情報ツールチップを表示する"
        Me.chk_ToolTip.Values.ExtraText = ""
        Me.chk_ToolTip.Values.Image = Nothing
        Me.chk_ToolTip.Values.Text = "マウスクリック時に番組情報ツールチップを表示する"
        '
        'chk_Scroll
        '
        Me.chk_Scroll.Checked = True
        Me.chk_Scroll.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Scroll.Location = New System.Drawing.Point(36, 24)
        Me.chk_Scroll.Name = "chk_Scroll"
        Me.chk_Scroll.Size = New System.Drawing.Size(172, 20)
        Me.chk_Scroll.TabIndex = 201
        Me.chk_Scroll.Text = "グラブ＆スクロールを有効"
        Me.chk_Scroll.Values.ExtraText = ""
        Me.chk_Scroll.Values.Image = Nothing
        Me.chk_Scroll.Values.Text = "グラブ＆スクロールを有効"
        '
        'lbl_FileDelete1
        '
        Me.lbl_FileDelete1.Location = New System.Drawing.Point(36, 243)
        Me.lbl_FileDelete1.Name = "lbl_FileDelete1"
        Me.lbl_FileDelete1.Size = New System.Drawing.Size(60, 20)
        Me.lbl_FileDelete1.TabIndex = 4
        Me.lbl_FileDelete1.Text = "終了時に"
        Me.lbl_FileDelete1.Values.ExtraText = ""
        Me.lbl_FileDelete1.Values.Image = Nothing
        Me.lbl_FileDelete1.Values.Text = "終了時に"
        '
        'tab_Genre
        '
        Me.tab_Genre.Controls.Add(Me.KryptonLabel3)
        Me.tab_Genre.Controls.Add(Me.btn_GenreColorSub)
        Me.tab_Genre.Controls.Add(Me.btn_GenreColor)
        Me.tab_Genre.Controls.Add(Me.KryptonLabel2)
        Me.tab_Genre.Controls.Add(Me.KryptonLabel1)
        Me.tab_Genre.Controls.Add(Me.dgv_GenreColorSub)
        Me.tab_Genre.Controls.Add(Me.dgv_GenreColor)
        Me.tab_Genre.Location = New System.Drawing.Point(4, 22)
        Me.tab_Genre.Name = "tab_Genre"
        Me.tab_Genre.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Genre.Size = New System.Drawing.Size(584, 437)
        Me.tab_Genre.TabIndex = 4
        Me.tab_Genre.Text = "ジャンル色設定"
        Me.tab_Genre.UseVisualStyleBackColor = True
        '
        'KryptonLabel3
        '
        Me.KryptonLabel3.Location = New System.Drawing.Point(267, 400)
        Me.KryptonLabel3.Name = "KryptonLabel3"
        Me.KryptonLabel3.Size = New System.Drawing.Size(319, 20)
        Me.KryptonLabel3.TabIndex = 119
        Me.KryptonLabel3.Text = "リストから選択して参照ボタンで色を選択してください"
        Me.KryptonLabel3.Values.ExtraText = ""
        Me.KryptonLabel3.Values.Image = Nothing
        Me.KryptonLabel3.Values.Text = "リストから選択して参照ボタンで色を選択してください"
        '
        'btn_GenreColorSub
        '
        Me.btn_GenreColorSub.Location = New System.Drawing.Point(471, 354)
        Me.btn_GenreColorSub.Name = "btn_GenreColorSub"
        Me.btn_GenreColorSub.Size = New System.Drawing.Size(57, 23)
        Me.btn_GenreColorSub.TabIndex = 118
        Me.btn_GenreColorSub.Text = "参照"
        Me.btn_GenreColorSub.UseVisualStyleBackColor = True
        '
        'btn_GenreColor
        '
        Me.btn_GenreColor.Location = New System.Drawing.Point(207, 354)
        Me.btn_GenreColor.Name = "btn_GenreColor"
        Me.btn_GenreColor.Size = New System.Drawing.Size(57, 23)
        Me.btn_GenreColor.TabIndex = 116
        Me.btn_GenreColor.Text = "参照"
        Me.btn_GenreColor.UseVisualStyleBackColor = True
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.Location = New System.Drawing.Point(307, 28)
        Me.KryptonLabel2.Name = "KryptonLabel2"
        Me.KryptonLabel2.Size = New System.Drawing.Size(122, 20)
        Me.KryptonLabel2.TabIndex = 114
        Me.KryptonLabel2.Text = "サブジャンル色設定"
        Me.KryptonLabel2.Values.ExtraText = ""
        Me.KryptonLabel2.Values.Image = Nothing
        Me.KryptonLabel2.Values.Text = "サブジャンル色設定"
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.Location = New System.Drawing.Point(45, 28)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.Size = New System.Drawing.Size(97, 20)
        Me.KryptonLabel1.TabIndex = 113
        Me.KryptonLabel1.Text = "ジャンル色設定"
        Me.KryptonLabel1.Values.ExtraText = ""
        Me.KryptonLabel1.Values.Image = Nothing
        Me.KryptonLabel1.Values.Text = "ジャンル色設定"
        '
        'dgv_GenreColorSub
        '
        Me.dgv_GenreColorSub.AllowUserToAddRows = False
        Me.dgv_GenreColorSub.AllowUserToDeleteRows = False
        Me.dgv_GenreColorSub.AllowUserToResizeRows = False
        Me.dgv_GenreColorSub.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_GenreColorSub.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.GENRE_MAIN2, Me.GENRE_SUB, Me.COLOR_SUB})
        Me.dgv_GenreColorSub.Location = New System.Drawing.Point(307, 50)
        Me.dgv_GenreColorSub.MultiSelect = False
        Me.dgv_GenreColorSub.Name = "dgv_GenreColorSub"
        Me.dgv_GenreColorSub.PaletteMode = Global.ComponentFactory.Krypton.Toolkit.PaletteMode.Office2007Silver
        Me.dgv_GenreColorSub.ReadOnly = True
        Me.dgv_GenreColorSub.RowHeadersVisible = False
        Me.dgv_GenreColorSub.RowTemplate.Height = 21
        Me.dgv_GenreColorSub.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_GenreColorSub.ShowCellErrors = False
        Me.dgv_GenreColorSub.ShowRowErrors = False
        Me.dgv_GenreColorSub.Size = New System.Drawing.Size(220, 300)
        Me.dgv_GenreColorSub.StateCommon.BackStyle = CType(36, Global.ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.dgv_GenreColorSub.TabIndex = 6
        '
        'GENRE_MAIN2
        '
        Me.GENRE_MAIN2.DataPropertyName = "GENRE_MAIN"
        Me.GENRE_MAIN2.HeaderText = "GENRE_MAIN"
        Me.GENRE_MAIN2.Name = "GENRE_MAIN2"
        Me.GENRE_MAIN2.ReadOnly = True
        Me.GENRE_MAIN2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.GENRE_MAIN2.Visible = False
        '
        'GENRE_SUB
        '
        Me.GENRE_SUB.DataPropertyName = "GENRE_SUB"
        Me.GENRE_SUB.HeaderText = "ジャンル名"
        Me.GENRE_SUB.Name = "GENRE_SUB"
        Me.GENRE_SUB.ReadOnly = True
        Me.GENRE_SUB.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'COLOR_SUB
        '
        Me.COLOR_SUB.DataPropertyName = "COLOR_SUB"
        Me.COLOR_SUB.HeaderText = "色"
        Me.COLOR_SUB.Name = "COLOR_SUB"
        Me.COLOR_SUB.ReadOnly = True
        Me.COLOR_SUB.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgv_GenreColor
        '
        Me.dgv_GenreColor.AllowUserToAddRows = False
        Me.dgv_GenreColor.AllowUserToDeleteRows = False
        Me.dgv_GenreColor.AllowUserToResizeRows = False
        Me.dgv_GenreColor.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_GenreColor.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.GENRE_MAIN, Me.COLOR_MAIN})
        Me.dgv_GenreColor.Location = New System.Drawing.Point(45, 50)
        Me.dgv_GenreColor.MultiSelect = False
        Me.dgv_GenreColor.Name = "dgv_GenreColor"
        Me.dgv_GenreColor.PaletteMode = Global.ComponentFactory.Krypton.Toolkit.PaletteMode.Office2007Silver
        Me.dgv_GenreColor.ReadOnly = True
        Me.dgv_GenreColor.RowHeadersVisible = False
        Me.dgv_GenreColor.RowTemplate.Height = 21
        Me.dgv_GenreColor.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_GenreColor.ShowCellErrors = False
        Me.dgv_GenreColor.ShowRowErrors = False
        Me.dgv_GenreColor.Size = New System.Drawing.Size(220, 300)
        Me.dgv_GenreColor.StateCommon.BackStyle = CType(36, Global.ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.dgv_GenreColor.TabIndex = 4
        '
        'GENRE_MAIN
        '
        Me.GENRE_MAIN.DataPropertyName = "GENRE_MAIN"
        Me.GENRE_MAIN.HeaderText = "ジャンル名"
        Me.GENRE_MAIN.Name = "GENRE_MAIN"
        Me.GENRE_MAIN.ReadOnly = True
        Me.GENRE_MAIN.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'COLOR_MAIN
        '
        Me.COLOR_MAIN.DataPropertyName = "COLOR_MAIN"
        Me.COLOR_MAIN.HeaderText = "色"
        Me.COLOR_MAIN.Name = "COLOR_MAIN"
        Me.COLOR_MAIN.ReadOnly = True
        Me.COLOR_MAIN.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'tab_ActionPro
        '
        Me.tab_ActionPro.Controls.Add(Me.gpb_Twitter)
        Me.tab_ActionPro.Controls.Add(Me.gpb_HttpServer)
        Me.tab_ActionPro.Controls.Add(Me.lbl_ActionPro)
        Me.tab_ActionPro.Location = New System.Drawing.Point(4, 22)
        Me.tab_ActionPro.Name = "tab_ActionPro"
        Me.tab_ActionPro.Size = New System.Drawing.Size(584, 437)
        Me.tab_ActionPro.TabIndex = 6
        Me.tab_ActionPro.Text = "高度な設定"
        Me.tab_ActionPro.UseVisualStyleBackColor = True
        '
        'gpb_Twitter
        '
        Me.gpb_Twitter.Controls.Add(Me.nud_Twitter)
        Me.gpb_Twitter.Controls.Add(Me.KryptonLabel12)
        Me.gpb_Twitter.Controls.Add(Me.KryptonLabel13)
        Me.gpb_Twitter.Controls.Add(Me.txt_TwitterPassword)
        Me.gpb_Twitter.Controls.Add(Me.txt_TwitterPost)
        Me.gpb_Twitter.Controls.Add(Me.KryptonLabel11)
        Me.gpb_Twitter.Controls.Add(Me.txt_TwitterID)
        Me.gpb_Twitter.Controls.Add(Me.KryptonLabel7)
        Me.gpb_Twitter.Controls.Add(Me.KryptonLabel8)
        Me.gpb_Twitter.Controls.Add(Me.KryptonLabel9)
        Me.gpb_Twitter.Controls.Add(Me.KryptonLabel10)
        Me.gpb_Twitter.Controls.Add(Me.chk_Twitter)
        Me.gpb_Twitter.Location = New System.Drawing.Point(32, 228)
        Me.gpb_Twitter.Name = "gpb_Twitter"
        Me.gpb_Twitter.Size = New System.Drawing.Size(516, 190)
        Me.gpb_Twitter.TabIndex = 200
        Me.gpb_Twitter.TabStop = False
        Me.gpb_Twitter.Text = "Twitter投稿機能"
        Me.gpb_Twitter.Visible = False
        '
        'nud_Twitter
        '
        Me.nud_Twitter.Location = New System.Drawing.Point(95, 42)
        Me.nud_Twitter.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.nud_Twitter.Name = "nud_Twitter"
        Me.nud_Twitter.Size = New System.Drawing.Size(48, 22)
        Me.nud_Twitter.TabIndex = 201
        Me.nud_Twitter.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'KryptonLabel12
        '
        Me.KryptonLabel12.Location = New System.Drawing.Point(25, 42)
        Me.KryptonLabel12.Name = "KryptonLabel12"
        Me.KryptonLabel12.Size = New System.Drawing.Size(48, 20)
        Me.KryptonLabel12.TabIndex = 307
        Me.KryptonLabel12.Text = "予約前"
        Me.KryptonLabel12.Values.ExtraText = ""
        Me.KryptonLabel12.Values.Image = Nothing
        Me.KryptonLabel12.Values.Text = "予約前"
        '
        'KryptonLabel13
        '
        Me.KryptonLabel13.Location = New System.Drawing.Point(149, 43)
        Me.KryptonLabel13.Name = "KryptonLabel13"
        Me.KryptonLabel13.Size = New System.Drawing.Size(72, 20)
        Me.KryptonLabel13.TabIndex = 308
        Me.KryptonLabel13.Text = "分前に投稿"
        Me.KryptonLabel13.Values.ExtraText = ""
        Me.KryptonLabel13.Values.Image = Nothing
        Me.KryptonLabel13.Values.Text = "分前に投稿"
        '
        'txt_TwitterPassword
        '
        Me.txt_TwitterPassword.Location = New System.Drawing.Point(95, 93)
        Me.txt_TwitterPassword.MaxLength = 256
        Me.txt_TwitterPassword.Name = "txt_TwitterPassword"
        Me.txt_TwitterPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_TwitterPassword.Size = New System.Drawing.Size(140, 19)
        Me.txt_TwitterPassword.TabIndex = 203
        '
        'txt_TwitterPost
        '
        Me.txt_TwitterPost.Location = New System.Drawing.Point(95, 119)
        Me.txt_TwitterPost.MaxLength = 140
        Me.txt_TwitterPost.Name = "txt_TwitterPost"
        Me.txt_TwitterPost.Size = New System.Drawing.Size(338, 19)
        Me.txt_TwitterPost.TabIndex = 204
        '
        'KryptonLabel11
        '
        Me.KryptonLabel11.Location = New System.Drawing.Point(26, 145)
        Me.KryptonLabel11.Name = "KryptonLabel11"
        Me.KryptonLabel11.Size = New System.Drawing.Size(468, 36)
        Me.KryptonLabel11.TabIndex = 306
        Me.KryptonLabel11.Text = "※タイトル「%TITLE」サブタイトル「%SUB_TITLE」チャンネル「%CH」" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　　開始時間「%SH」「%SM」終了時間「%EH」「%EM」予約○分前「%AFTER」" & _
            ""
        Me.KryptonLabel11.Values.ExtraText = ""
        Me.KryptonLabel11.Values.Image = Nothing
        Me.KryptonLabel11.Values.Text = "※タイトル「%TITLE」サブタイトル「%SUB_TITLE」チャンネル「%CH」" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　　開始時間「%SH」「%SM」終了時間「%EH」「%EM」予約○分前「%AFTER」" & _
            ""
        '
        'txt_TwitterID
        '
        Me.txt_TwitterID.Location = New System.Drawing.Point(95, 68)
        Me.txt_TwitterID.MaxLength = 256
        Me.txt_TwitterID.Name = "txt_TwitterID"
        Me.txt_TwitterID.Size = New System.Drawing.Size(140, 19)
        Me.txt_TwitterID.TabIndex = 202
        '
        'KryptonLabel7
        '
        Me.KryptonLabel7.Location = New System.Drawing.Point(26, 121)
        Me.KryptonLabel7.Name = "KryptonLabel7"
        Me.KryptonLabel7.Size = New System.Drawing.Size(60, 20)
        Me.KryptonLabel7.TabIndex = 305
        Me.KryptonLabel7.Text = "発言規則"
        Me.KryptonLabel7.Values.ExtraText = ""
        Me.KryptonLabel7.Values.Image = Nothing
        Me.KryptonLabel7.Values.Text = "発言規則"
        '
        'KryptonLabel8
        '
        Me.KryptonLabel8.Location = New System.Drawing.Point(26, 94)
        Me.KryptonLabel8.Name = "KryptonLabel8"
        Me.KryptonLabel8.Size = New System.Drawing.Size(72, 20)
        Me.KryptonLabel8.TabIndex = 304
        Me.KryptonLabel8.Text = "パスワード"
        Me.KryptonLabel8.Values.ExtraText = ""
        Me.KryptonLabel8.Values.Image = Nothing
        Me.KryptonLabel8.Values.Text = "パスワード"
        '
        'KryptonLabel9
        '
        Me.KryptonLabel9.Location = New System.Drawing.Point(26, 68)
        Me.KryptonLabel9.Name = "KryptonLabel9"
        Me.KryptonLabel9.Size = New System.Drawing.Size(22, 20)
        Me.KryptonLabel9.TabIndex = 219
        Me.KryptonLabel9.Text = "ID"
        Me.KryptonLabel9.Values.ExtraText = ""
        Me.KryptonLabel9.Values.Image = Nothing
        Me.KryptonLabel9.Values.Text = "ID"
        '
        'KryptonLabel10
        '
        Me.KryptonLabel10.Location = New System.Drawing.Point(26, 42)
        Me.KryptonLabel10.Name = "KryptonLabel10"
        Me.KryptonLabel10.Size = New System.Drawing.Size(6, 2)
        Me.KryptonLabel10.TabIndex = 218
        Me.KryptonLabel10.Values.ExtraText = ""
        Me.KryptonLabel10.Values.Image = Nothing
        Me.KryptonLabel10.Values.Text = ""
        '
        'chk_Twitter
        '
        Me.chk_Twitter.Location = New System.Drawing.Point(26, 18)
        Me.chk_Twitter.Name = "chk_Twitter"
        Me.chk_Twitter.Size = New System.Drawing.Size(348, 20)
        Me.chk_Twitter.TabIndex = 200
        Me.chk_Twitter.Text = "Twitte投稿機能を使用する(予約時間になったら自動で投稿)"
        Me.chk_Twitter.Values.ExtraText = ""
        Me.chk_Twitter.Values.Image = Nothing
        Me.chk_Twitter.Values.Text = "Twitte投稿機能を使用する(予約時間になったら自動で投稿)"
        '
        'gpb_HttpServer
        '
        Me.gpb_HttpServer.Controls.Add(Me.cmb_HttpIp)
        Me.gpb_HttpServer.Controls.Add(Me.txt_HttpPort)
        Me.gpb_HttpServer.Controls.Add(Me.KryptonLabel6)
        Me.gpb_HttpServer.Controls.Add(Me.nud_HttpTimeOut)
        Me.gpb_HttpServer.Controls.Add(Me.lbl_Password)
        Me.gpb_HttpServer.Controls.Add(Me.txt_HttpPassword)
        Me.gpb_HttpServer.Controls.Add(Me.lbl_HttpPort)
        Me.gpb_HttpServer.Controls.Add(Me.lbl_HttpIp)
        Me.gpb_HttpServer.Controls.Add(Me.chk_HttpServer)
        Me.gpb_HttpServer.Location = New System.Drawing.Point(32, 57)
        Me.gpb_HttpServer.Name = "gpb_HttpServer"
        Me.gpb_HttpServer.Size = New System.Drawing.Size(516, 156)
        Me.gpb_HttpServer.TabIndex = 164
        Me.gpb_HttpServer.TabStop = False
        Me.gpb_HttpServer.Text = "HTTPサーバー(携帯アクセス)機能"
        '
        'txt_HttpPort
        '
        Me.txt_HttpPort.Location = New System.Drawing.Point(152, 69)
        Me.txt_HttpPort.MaxLength = 6
        Me.txt_HttpPort.Name = "txt_HttpPort"
        Me.txt_HttpPort.Size = New System.Drawing.Size(140, 19)
        Me.txt_HttpPort.TabIndex = 302
        Me.txt_HttpPort.Text = "8080"
        '
        'KryptonLabel6
        '
        Me.KryptonLabel6.Location = New System.Drawing.Point(26, 120)
        Me.KryptonLabel6.Name = "KryptonLabel6"
        Me.KryptonLabel6.Size = New System.Drawing.Size(109, 20)
        Me.KryptonLabel6.TabIndex = 305
        Me.KryptonLabel6.Text = "接続タイムアウト"
        Me.KryptonLabel6.Values.ExtraText = ""
        Me.KryptonLabel6.Values.Image = Nothing
        Me.KryptonLabel6.Values.Text = "接続タイムアウト"
        '
        'nud_HttpTimeOut
        '
        Me.nud_HttpTimeOut.Location = New System.Drawing.Point(152, 120)
        Me.nud_HttpTimeOut.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nud_HttpTimeOut.Minimum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.nud_HttpTimeOut.Name = "nud_HttpTimeOut"
        Me.nud_HttpTimeOut.Size = New System.Drawing.Size(71, 22)
        Me.nud_HttpTimeOut.TabIndex = 304
        Me.nud_HttpTimeOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nud_HttpTimeOut.Value = New Decimal(New Integer() {300, 0, 0, 0})
        '
        'lbl_Password
        '
        Me.lbl_Password.Location = New System.Drawing.Point(26, 94)
        Me.lbl_Password.Name = "lbl_Password"
        Me.lbl_Password.Size = New System.Drawing.Size(72, 20)
        Me.lbl_Password.TabIndex = 304
        Me.lbl_Password.Text = "パスワード"
        Me.lbl_Password.Values.ExtraText = ""
        Me.lbl_Password.Values.Image = Nothing
        Me.lbl_Password.Values.Text = "パスワード"
        '
        'txt_HttpPassword
        '
        Me.txt_HttpPassword.Location = New System.Drawing.Point(152, 95)
        Me.txt_HttpPassword.MaxLength = 20
        Me.txt_HttpPassword.Name = "txt_HttpPassword"
        Me.txt_HttpPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_HttpPassword.Size = New System.Drawing.Size(140, 19)
        Me.txt_HttpPassword.TabIndex = 303
        '
        'lbl_HttpPort
        '
        Me.lbl_HttpPort.Location = New System.Drawing.Point(26, 68)
        Me.lbl_HttpPort.Name = "lbl_HttpPort"
        Me.lbl_HttpPort.Size = New System.Drawing.Size(97, 20)
        Me.lbl_HttpPort.TabIndex = 219
        Me.lbl_HttpPort.Text = "受付ポート番号"
        Me.lbl_HttpPort.Values.ExtraText = ""
        Me.lbl_HttpPort.Values.Image = Nothing
        Me.lbl_HttpPort.Values.Text = "受付ポート番号"
        '
        'lbl_HttpIp
        '
        Me.lbl_HttpIp.Location = New System.Drawing.Point(26, 42)
        Me.lbl_HttpIp.Name = "lbl_HttpIp"
        Me.lbl_HttpIp.Size = New System.Drawing.Size(127, 20)
        Me.lbl_HttpIp.TabIndex = 218
        Me.lbl_HttpIp.Text = "IPアドレス(ホスト名)"
        Me.lbl_HttpIp.Values.ExtraText = ""
        Me.lbl_HttpIp.Values.Image = Nothing
        Me.lbl_HttpIp.Values.Text = "IPアドレス(ホスト名)"
        '
        'cmb_HttpIp
        '
        Me.cmb_HttpIp.DropDownWidth = 102
        Me.cmb_HttpIp.FormattingEnabled = False
        Me.cmb_HttpIp.Location = New System.Drawing.Point(152, 42)
        Me.cmb_HttpIp.Name = "cmb_HttpIp"
        Me.cmb_HttpIp.Size = New System.Drawing.Size(140, 21)
        Me.cmb_HttpIp.TabIndex = 301
        '
        'chk_HttpServer
        '
        Me.chk_HttpServer.Location = New System.Drawing.Point(26, 18)
        Me.chk_HttpServer.Name = "chk_HttpServer"
        Me.chk_HttpServer.Size = New System.Drawing.Size(282, 20)
        Me.chk_HttpServer.TabIndex = 300
        Me.chk_HttpServer.Text = "HTTPサーバー機能を使用する(要アプリ再起動)"
        Me.chk_HttpServer.Values.ExtraText = ""
        Me.chk_HttpServer.Values.Image = Nothing
        Me.chk_HttpServer.Values.Text = "HTTPサーバー機能を使用する(要アプリ再起動)"
        '
        'lbl_ActionPro
        '
        Me.lbl_ActionPro.Location = New System.Drawing.Point(18, 22)
        Me.lbl_ActionPro.Name = "lbl_ActionPro"
        Me.lbl_ActionPro.Size = New System.Drawing.Size(319, 20)
        Me.lbl_ActionPro.TabIndex = 163
        Me.lbl_ActionPro.Text = "以下の設定は良く分からない人は無効にしてください。"
        Me.lbl_ActionPro.Values.ExtraText = ""
        Me.lbl_ActionPro.Values.Image = Nothing
        Me.lbl_ActionPro.Values.Text = "以下の設定は良く分からない人は無効にしてください。"
        '
        'pnl_TabMain
        '
        Me.pnl_TabMain.Controls.Add(Me.pnl_Button)
        Me.pnl_TabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_TabMain.Location = New System.Drawing.Point(0, 463)
        Me.pnl_TabMain.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_TabMain.Name = "pnl_TabMain"
        Me.pnl_TabMain.Size = New System.Drawing.Size(592, 30)
        Me.pnl_TabMain.TabIndex = 1
        '
        'pnl_Button
        '
        Me.pnl_Button.Controls.Add(Me.btn_Cancel)
        Me.pnl_Button.Controls.Add(Me.btn_OK)
        Me.pnl_Button.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnl_Button.Location = New System.Drawing.Point(401, 0)
        Me.pnl_Button.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_Button.Name = "pnl_Button"
        Me.pnl_Button.Size = New System.Drawing.Size(191, 30)
        Me.pnl_Button.TabIndex = 2
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(96, 1)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(90, 25)
        Me.btn_Cancel.TabIndex = 302
        Me.btn_Cancel.Text = "キャンセル"
        Me.ToolTip1.SetToolTip(Me.btn_Cancel, "設定を保存せずに閉じます")
        Me.btn_Cancel.Values.ExtraText = ""
        Me.btn_Cancel.Values.Image = Nothing
        Me.btn_Cancel.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_Cancel.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_Cancel.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_Cancel.Values.Text = "キャンセル"
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(1, 1)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(90, 25)
        Me.btn_OK.TabIndex = 301
        Me.btn_OK.Text = "OK"
        Me.ToolTip1.SetToolTip(Me.btn_OK, "設定を保存します")
        Me.btn_OK.Values.ExtraText = ""
        Me.btn_OK.Values.Image = Nothing
        Me.btn_OK.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_OK.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_OK.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_OK.Values.Text = "OK"
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'FormConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(592, 493)
        Me.Controls.Add(Me.pnl_Main)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormConfig"
        Me.PaletteMode = Global.ComponentFactory.Krypton.Toolkit.PaletteMode.ProfessionalSystem
        Me.Text = "設定"
        CType(Me.pnl_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Main.ResumeLayout(False)
        Me.tlp_ConfigMain.ResumeLayout(False)
        Me.tab_Config.ResumeLayout(False)
        Me.tab_Basic.ResumeLayout(False)
        Me.tab_Basic.PerformLayout()
        CType(Me.dgr_ChannelMaster, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Plugin.ResumeLayout(False)
        Me.tab_Plugin.PerformLayout()
        CType(Me.pb_Help1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Display1.ResumeLayout(False)
        Me.gpb_TaskTray.ResumeLayout(False)
        Me.gpb_TaskTray.PerformLayout()
        Me.gpb_Reserve.ResumeLayout(False)
        Me.gpb_Reserve.PerformLayout()
        Me.gpb_Program.ResumeLayout(False)
        Me.gpb_Program.PerformLayout()
        Me.tab_Display2.ResumeLayout(False)
        Me.tab_Display2.PerformLayout()
        Me.gpb_MouseCursor.ResumeLayout(False)
        Me.gpb_MouseCursor.PerformLayout()
        Me.gpb_Time.ResumeLayout(False)
        Me.gpb_Time.PerformLayout()
        Me.gpb_Channel.ResumeLayout(False)
        Me.gpb_Channel.PerformLayout()
        Me.gpb_Tab.ResumeLayout(False)
        Me.gpb_Tab.PerformLayout()
        Me.gpb_TaskBar.ResumeLayout(False)
        Me.gpb_TaskBar.PerformLayout()
        Me.gpb_ViewType.ResumeLayout(False)
        Me.gpb_ViewType.PerformLayout()
        Me.gpb_Width.ResumeLayout(False)
        Me.gpb_Width.PerformLayout()
        Me.gpb_WindowSize.ResumeLayout(False)
        Me.gpb_WindowSize.PerformLayout()
        Me.gpb_FormStyle.ResumeLayout(False)
        Me.gpb_FormStyle.PerformLayout()
        Me.tab_Action.ResumeLayout(False)
        Me.tab_Action.PerformLayout()
        Me.tab_Genre.ResumeLayout(False)
        Me.tab_Genre.PerformLayout()
        CType(Me.dgv_GenreColorSub, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_GenreColor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_ActionPro.ResumeLayout(False)
        Me.tab_ActionPro.PerformLayout()
        Me.gpb_Twitter.ResumeLayout(False)
        Me.gpb_Twitter.PerformLayout()
        Me.gpb_HttpServer.ResumeLayout(False)
        Me.gpb_HttpServer.PerformLayout()
        CType(Me.pnl_TabMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_TabMain.ResumeLayout(False)
        CType(Me.pnl_Button, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Button.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
