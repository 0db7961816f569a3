Imports ComponentFactory.Krypton.Toolkit

Partial Class FormMain
    Inherits KryptonForm

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.tlp_Form = New System.Windows.Forms.TableLayoutPanel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.kpl_Menu = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnu_Main = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Config = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Version = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu_Close = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Display = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Now = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_AutoScroll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Reload = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_OpenPast = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_GetData = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_GetEpg = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_GetRec = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Help = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlp_ToolBar = New System.Windows.Forms.TableLayoutPanel()
        Me.pnl_HeaderRight = New System.Windows.Forms.Panel()
        Me.pnl_Header = New System.Windows.Forms.Panel()
        Me.chk_Keyword = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.btn_SearchList = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmb_SearchKeyWord = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.cmb_SearchGenre = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.btn_Search = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.pnl_HeaderLeft = New System.Windows.Forms.Panel()
        Me.btn_Reload = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btn_Config = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btn_Calendar = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btn_GetRec = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btn_Scroll = New ComponentFactory.Krypton.Toolkit.KryptonCheckButton()
        Me.btn_GetEpg = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btn_MoveNow = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.pb_Title = New System.Windows.Forms.PictureBox()
        Me.tab_Main = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.pnl_Main = New System.Windows.Forms.Panel()
        Me.spl_Main = New System.Windows.Forms.SplitContainer()
        Me.spl_ColumnHeader = New System.Windows.Forms.SplitContainer()
        Me.kpl_HeaderLeft = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.pnl_ColumnHeader = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.spl_RowHeader = New System.Windows.Forms.SplitContainer()
        Me.pnl_RowHeader = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.pnl_ProgramMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Timer_Scroll = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.cms_TaskTray = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnu_TrayOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_TrayGetEpg = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_TrayGetRec = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_TrayVersion = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_TrayClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_Program = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cms_Reserved = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cms_Channel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.tlp_Form.SuspendLayout
        Me.StatusStrip1.SuspendLayout
        CType(Me.kpl_Menu,System.ComponentModel.ISupportInitialize).BeginInit
        Me.kpl_Menu.SuspendLayout
        Me.MenuStrip1.SuspendLayout
        Me.tlp_ToolBar.SuspendLayout
        Me.pnl_HeaderRight.SuspendLayout
        Me.pnl_Header.SuspendLayout
        Me.pnl_HeaderLeft.SuspendLayout
        CType(Me.pb_Title,System.ComponentModel.ISupportInitialize).BeginInit
        Me.tab_Main.SuspendLayout
        Me.TabPage1.SuspendLayout
        Me.pnl_Main.SuspendLayout
        Me.spl_Main.Panel1.SuspendLayout
        Me.spl_Main.Panel2.SuspendLayout
        Me.spl_Main.SuspendLayout
        Me.spl_ColumnHeader.Panel1.SuspendLayout
        Me.spl_ColumnHeader.Panel2.SuspendLayout
        Me.spl_ColumnHeader.SuspendLayout
        CType(Me.kpl_HeaderLeft,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.pnl_ColumnHeader,System.ComponentModel.ISupportInitialize).BeginInit
        Me.spl_RowHeader.Panel1.SuspendLayout
        Me.spl_RowHeader.Panel2.SuspendLayout
        Me.spl_RowHeader.SuspendLayout
        CType(Me.pnl_RowHeader,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.pnl_ProgramMain,System.ComponentModel.ISupportInitialize).BeginInit
        Me.cms_TaskTray.SuspendLayout
        Me.SplitContainer1.SuspendLayout
        Me.SuspendLayout
        '
        'tlp_Form
        '
        Me.tlp_Form.ColumnCount = 1
        Me.tlp_Form.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.tlp_Form.Controls.Add(Me.StatusStrip1, 0, 3)
        Me.tlp_Form.Controls.Add(Me.kpl_Menu, 0, 0)
        Me.tlp_Form.Controls.Add(Me.tlp_ToolBar, 0, 1)
        Me.tlp_Form.Controls.Add(Me.tab_Main, 0, 2)
        Me.tlp_Form.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlp_Form.Location = New System.Drawing.Point(0, 0)
        Me.tlp_Form.Margin = New System.Windows.Forms.Padding(0)
        Me.tlp_Form.Name = "tlp_Form"
        Me.tlp_Form.RowCount = 4
        Me.tlp_Form.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24!))
        Me.tlp_Form.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26!))
        Me.tlp_Form.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.tlp_Form.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20!))
        Me.tlp_Form.Size = New System.Drawing.Size(1015, 746)
        Me.tlp_Form.TabIndex = 0
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripProgressBar1, Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 726)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1015, 20)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 14)
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 15)
        '
        'kpl_Menu
        '
        Me.kpl_Menu.Controls.Add(Me.MenuStrip1)
        Me.kpl_Menu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.kpl_Menu.Location = New System.Drawing.Point(0, 0)
        Me.kpl_Menu.Margin = New System.Windows.Forms.Padding(0)
        Me.kpl_Menu.Name = "kpl_Menu"
        Me.kpl_Menu.Size = New System.Drawing.Size(1015, 24)
        Me.kpl_Menu.StateNormal.Color1 = System.Drawing.Color.WhiteSmoke
        Me.kpl_Menu.StateNormal.Color2 = System.Drawing.Color.Silver
        Me.kpl_Menu.StateNormal.ColorStyle = CType(24, ComponentFactory.Krypton.Toolkit.PaletteColorStyle)
        Me.kpl_Menu.TabIndex = 0
        '
        'MenuStrip1
        '
        ' Mono's system renderer paints a transparent menu bar black.
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.MenuStrip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MenuStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Main, Me.mnu_Display, Me.mnu_GetData, Me.mnu_Help})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MenuStrip1.Size = New System.Drawing.Size(1015, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnu_Main
        '
        Me.mnu_Main.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Config, Me.mnu_Version, Me.ToolStripSeparator3, Me.mnu_Close})
        Me.mnu_Main.Font = New System.Drawing.Font("MS UI Gothic", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.mnu_Main.Name = "mnu_Main"
        Me.mnu_Main.Size = New System.Drawing.Size(52, 20)
        Me.mnu_Main.Text = "メニュー"
        '
        'mnu_Config
        '
        Me.mnu_Config.Name = "mnu_Config"
        Me.mnu_Config.Size = New System.Drawing.Size(139, 22)
        Me.mnu_Config.Text = "設定"
        '
        'mnu_Version
        '
        Me.mnu_Version.Name = "mnu_Version"
        Me.mnu_Version.Size = New System.Drawing.Size(139, 22)
        Me.mnu_Version.Text = "バージョン情報"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(136, 6)
        '
        'mnu_Close
        '
        Me.mnu_Close.Name = "mnu_Close"
        Me.mnu_Close.Size = New System.Drawing.Size(139, 22)
        Me.mnu_Close.Text = "終了"
        '
        'mnu_Display
        '
        Me.mnu_Display.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Now, Me.mnu_AutoScroll, Me.mnu_Reload, Me.mnu_OpenPast})
        Me.mnu_Display.Name = "mnu_Display"
        Me.mnu_Display.Size = New System.Drawing.Size(43, 20)
        Me.mnu_Display.Text = "表示"
        '
        'mnu_Now
        '
        Me.mnu_Now.Name = "mnu_Now"
        Me.mnu_Now.Size = New System.Drawing.Size(165, 22)
        Me.mnu_Now.Text = "現時間へ移動"
        '
        'mnu_AutoScroll
        '
        Me.mnu_AutoScroll.Name = "mnu_AutoScroll"
        Me.mnu_AutoScroll.Size = New System.Drawing.Size(165, 22)
        Me.mnu_AutoScroll.Text = "自動スクロール"
        '
        'mnu_Reload
        '
        Me.mnu_Reload.Name = "mnu_Reload"
        Me.mnu_Reload.Size = New System.Drawing.Size(165, 22)
        Me.mnu_Reload.Text = "最新の情報に更新"
        '
        'mnu_OpenPast
        '
        Me.mnu_OpenPast.Name = "mnu_OpenPast"
        Me.mnu_OpenPast.Size = New System.Drawing.Size(165, 22)
        Me.mnu_OpenPast.Text = "過去データ読込"
        '
        'mnu_GetData
        '
        Me.mnu_GetData.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_GetEpg, Me.mnu_GetRec})
        Me.mnu_GetData.Name = "mnu_GetData"
        Me.mnu_GetData.Size = New System.Drawing.Size(71, 20)
        Me.mnu_GetData.Text = "データ取得"
        '
        'mnu_GetEpg
        '
        Me.mnu_GetEpg.Name = "mnu_GetEpg"
        Me.mnu_GetEpg.Size = New System.Drawing.Size(144, 22)
        Me.mnu_GetEpg.Text = "番組表取得"
        '
        'mnu_GetRec
        '
        Me.mnu_GetRec.Name = "mnu_GetRec"
        Me.mnu_GetRec.Size = New System.Drawing.Size(144, 22)
        Me.mnu_GetRec.Text = "レコーダー取得"
        '
        'mnu_Help
        '
        Me.mnu_Help.Name = "mnu_Help"
        Me.mnu_Help.Size = New System.Drawing.Size(48, 20)
        Me.mnu_Help.Text = "ヘルプ"
        '
        'tlp_ToolBar
        '
        Me.tlp_ToolBar.BackColor = System.Drawing.SystemColors.Control
        Me.tlp_ToolBar.ColumnCount = 2
        Me.tlp_ToolBar.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 330!))
        Me.tlp_ToolBar.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.tlp_ToolBar.Controls.Add(Me.pnl_HeaderRight, 1, 0)
        Me.tlp_ToolBar.Controls.Add(Me.pnl_HeaderLeft, 0, 0)
        Me.tlp_ToolBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlp_ToolBar.Location = New System.Drawing.Point(0, 24)
        Me.tlp_ToolBar.Margin = New System.Windows.Forms.Padding(0)
        Me.tlp_ToolBar.Name = "tlp_ToolBar"
        Me.tlp_ToolBar.RowCount = 1
        Me.tlp_ToolBar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.tlp_ToolBar.Size = New System.Drawing.Size(1015, 26)
        Me.tlp_ToolBar.TabIndex = 4
        '
        'pnl_HeaderRight
        '
        Me.pnl_HeaderRight.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_HeaderRight.Controls.Add(Me.pnl_Header)
        Me.pnl_HeaderRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_HeaderRight.Location = New System.Drawing.Point(330, 0)
        Me.pnl_HeaderRight.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_HeaderRight.Name = "pnl_HeaderRight"
        Me.pnl_HeaderRight.Size = New System.Drawing.Size(685, 26)
        Me.pnl_HeaderRight.TabIndex = 3
        '
        'pnl_Header
        '
        Me.pnl_Header.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Header.Controls.Add(Me.chk_Keyword)
        Me.pnl_Header.Controls.Add(Me.btn_SearchList)
        Me.pnl_Header.Controls.Add(Me.cmb_SearchKeyWord)
        Me.pnl_Header.Controls.Add(Me.cmb_SearchGenre)
        Me.pnl_Header.Controls.Add(Me.btn_Search)
        Me.pnl_Header.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnl_Header.Location = New System.Drawing.Point(204, 0)
        Me.pnl_Header.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_Header.Name = "pnl_Header"
        Me.pnl_Header.Size = New System.Drawing.Size(481, 26)
        Me.pnl_Header.TabIndex = 2
        '
        'chk_Keyword
        '
        Me.chk_Keyword.Location = New System.Drawing.Point(250, 5)
        Me.chk_Keyword.Name = "chk_Keyword"
        Me.chk_Keyword.Size = New System.Drawing.Size(37, 18)
        Me.chk_Keyword.TabIndex = 12
        Me.chk_Keyword.Text = "登"
        Me.chk_Keyword.Values.ExtraText = ""
        Me.chk_Keyword.Values.Image = Nothing
        Me.chk_Keyword.Values.Text = "登"
        '
        'btn_SearchList
        '
        Me.btn_SearchList.Location = New System.Drawing.Point(416, 3)
        Me.btn_SearchList.Name = "btn_SearchList"
        Me.btn_SearchList.Size = New System.Drawing.Size(61, 20)
        Me.btn_SearchList.StateNormal.Back.Image = CType(resources.GetObject("btn_SearchList.StateNormal.Back.Image"),System.Drawing.Image)
        Me.btn_SearchList.StateNormal.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_SearchList.StatePressed.Back.Image = CType(resources.GetObject("btn_SearchList.StatePressed.Back.Image"),System.Drawing.Image)
        Me.btn_SearchList.StatePressed.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_SearchList.StateTracking.Back.Image = CType(resources.GetObject("btn_SearchList.StateTracking.Back.Image"),System.Drawing.Image)
        Me.btn_SearchList.StateTracking.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_SearchList.TabIndex = 14
        Me.btn_SearchList.Values.ExtraText = ""
        Me.btn_SearchList.Values.Image = Nothing
        Me.btn_SearchList.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_SearchList.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_SearchList.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_SearchList.Values.Text = ""
        '
        'cmb_SearchKeyWord
        '
        Me.cmb_SearchKeyWord.DropDownWidth = 97
        Me.cmb_SearchKeyWord.FormattingEnabled = false
        Me.cmb_SearchKeyWord.Location = New System.Drawing.Point(123, 3)
        Me.cmb_SearchKeyWord.Margin = New System.Windows.Forms.Padding(0)
        Me.cmb_SearchKeyWord.Name = "cmb_SearchKeyWord"
        Me.cmb_SearchKeyWord.Size = New System.Drawing.Size(120, 21)
        Me.cmb_SearchKeyWord.TabIndex = 11
        '
        'cmb_SearchGenre
        '
        Me.cmb_SearchGenre.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_SearchGenre.DropDownWidth = 200
        Me.cmb_SearchGenre.FormattingEnabled = false
        Me.cmb_SearchGenre.Location = New System.Drawing.Point(4, 3)
        Me.cmb_SearchGenre.Margin = New System.Windows.Forms.Padding(0)
        Me.cmb_SearchGenre.Name = "cmb_SearchGenre"
        Me.cmb_SearchGenre.Size = New System.Drawing.Size(113, 21)
        Me.cmb_SearchGenre.StateCommon.ComboBox.Back.Color1 = System.Drawing.Color.WhiteSmoke
        Me.cmb_SearchGenre.TabIndex = 10
        '
        'btn_Search
        '
        Me.btn_Search.Location = New System.Drawing.Point(291, 3)
        Me.btn_Search.Margin = New System.Windows.Forms.Padding(0)
        Me.btn_Search.Name = "btn_Search"
        Me.btn_Search.Size = New System.Drawing.Size(120, 20)
        Me.btn_Search.StateNormal.Back.Image = CType(resources.GetObject("btn_Search.StateNormal.Back.Image"),System.Drawing.Image)
        Me.btn_Search.StateNormal.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_Search.StatePressed.Back.Image = CType(resources.GetObject("btn_Search.StatePressed.Back.Image"),System.Drawing.Image)
        Me.btn_Search.StatePressed.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_Search.StateTracking.Back.Image = CType(resources.GetObject("btn_Search.StateTracking.Back.Image"),System.Drawing.Image)
        Me.btn_Search.StateTracking.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_Search.TabIndex = 13
        Me.btn_Search.Values.ExtraText = ""
        Me.btn_Search.Values.Image = Nothing
        Me.btn_Search.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_Search.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_Search.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_Search.Values.Text = ""
        '
        'pnl_HeaderLeft
        '
        Me.pnl_HeaderLeft.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_HeaderLeft.Controls.Add(Me.btn_Reload)
        Me.pnl_HeaderLeft.Controls.Add(Me.btn_Config)
        Me.pnl_HeaderLeft.Controls.Add(Me.btn_Calendar)
        Me.pnl_HeaderLeft.Controls.Add(Me.btn_GetRec)
        Me.pnl_HeaderLeft.Controls.Add(Me.btn_Scroll)
        Me.pnl_HeaderLeft.Controls.Add(Me.btn_GetEpg)
        Me.pnl_HeaderLeft.Controls.Add(Me.btn_MoveNow)
        Me.pnl_HeaderLeft.Controls.Add(Me.pb_Title)
        Me.pnl_HeaderLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_HeaderLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnl_HeaderLeft.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_HeaderLeft.Name = "pnl_HeaderLeft"
        Me.pnl_HeaderLeft.Size = New System.Drawing.Size(330, 26)
        Me.pnl_HeaderLeft.TabIndex = 4
        '
        'btn_Reload
        '
        Me.btn_Reload.Location = New System.Drawing.Point(179, 1)
        Me.btn_Reload.Name = "btn_Reload"
        Me.btn_Reload.Size = New System.Drawing.Size(24, 24)
        Me.btn_Reload.StateNormal.Back.Image = My.Resources.Resources.reload_nom
        Me.btn_Reload.StateNormal.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_Reload.StatePressed.Back.Image = My.Resources.Resources.reload_down
        Me.btn_Reload.StatePressed.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_Reload.StateTracking.Back.Image = My.Resources.Resources.reload_over
        Me.btn_Reload.StateTracking.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_Reload.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.btn_Reload, "画面を最新で再描画します")
        Me.btn_Reload.Values.ExtraText = ""
        Me.btn_Reload.Values.Image = Nothing
        Me.btn_Reload.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_Reload.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_Reload.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_Reload.Values.Text = ""
        '
        'btn_Config
        '
        Me.btn_Config.Location = New System.Drawing.Point(295, 1)
        Me.btn_Config.Name = "btn_Config"
        Me.btn_Config.Size = New System.Drawing.Size(24, 24)
        Me.btn_Config.StateNormal.Back.Image = My.Resources.Resources.conf_nom
        Me.btn_Config.StateNormal.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_Config.StatePressed.Back.Image = My.Resources.Resources.conf_down
        Me.btn_Config.StatePressed.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_Config.StateTracking.Back.Image = My.Resources.Resources.conf_over
        Me.btn_Config.StateTracking.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_Config.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.btn_Config, "設定")
        Me.btn_Config.Values.ExtraText = ""
        Me.btn_Config.Values.Image = Nothing
        Me.btn_Config.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_Config.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_Config.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_Config.Values.Text = ""
        '
        'btn_Calendar
        '
        Me.btn_Calendar.Location = New System.Drawing.Point(266, 1)
        Me.btn_Calendar.Name = "btn_Calendar"
        Me.btn_Calendar.Size = New System.Drawing.Size(24, 24)
        Me.btn_Calendar.StateNormal.Back.Image = My.Resources.Resources.cale_nom
        Me.btn_Calendar.StateNormal.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_Calendar.StatePressed.Back.Image = My.Resources.Resources.cale_down
        Me.btn_Calendar.StatePressed.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_Calendar.StateTracking.Back.Image = My.Resources.Resources.cale_over
        Me.btn_Calendar.StateTracking.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_Calendar.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btn_Calendar, "過去のデータを読み込みます")
        Me.btn_Calendar.Values.ExtraText = ""
        Me.btn_Calendar.Values.Image = Nothing
        Me.btn_Calendar.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_Calendar.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_Calendar.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_Calendar.Values.Text = ""
        '
        'btn_GetRec
        '
        Me.btn_GetRec.Location = New System.Drawing.Point(237, 1)
        Me.btn_GetRec.Name = "btn_GetRec"
        Me.btn_GetRec.Size = New System.Drawing.Size(24, 24)
        Me.btn_GetRec.StateNormal.Back.Image = My.Resources.Resources.rec_nom
        Me.btn_GetRec.StateNormal.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_GetRec.StatePressed.Back.Image = My.Resources.Resources.rec_down
        Me.btn_GetRec.StatePressed.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_GetRec.StateTracking.Back.Image = My.Resources.Resources.rec_over
        Me.btn_GetRec.StateTracking.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_GetRec.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.btn_GetRec, "レコーダーの情報を取得します")
        Me.btn_GetRec.Values.ExtraText = ""
        Me.btn_GetRec.Values.Image = Nothing
        Me.btn_GetRec.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_GetRec.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_GetRec.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_GetRec.Values.Text = ""
        '
        'btn_Scroll
        '
        Me.btn_Scroll.Location = New System.Drawing.Point(150, 1)
        Me.btn_Scroll.Name = "btn_Scroll"
        Me.btn_Scroll.Size = New System.Drawing.Size(24, 24)
        Me.btn_Scroll.StateCheckedNormal.Back.Image = My.Resources.Resources.stop_nom
        Me.btn_Scroll.StateCheckedNormal.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_Scroll.StateCheckedPressed.Back.Image = My.Resources.Resources.stop_down
        Me.btn_Scroll.StateCheckedPressed.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_Scroll.StateCheckedTracking.Back.Image = My.Resources.Resources.stop_over
        Me.btn_Scroll.StateCheckedTracking.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_Scroll.StateCommon.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_Scroll.StateDisabled.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_Scroll.StateNormal.Back.Image = My.Resources.Resources.play_nom
        Me.btn_Scroll.StateNormal.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_Scroll.StatePressed.Back.Image = My.Resources.Resources.play_down
        Me.btn_Scroll.StatePressed.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_Scroll.StateTracking.Back.Image = My.Resources.Resources.play_over
        Me.btn_Scroll.StateTracking.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_Scroll.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btn_Scroll, "1分ごとに現時間に自動スクロールします")
        Me.btn_Scroll.Values.ExtraText = ""
        Me.btn_Scroll.Values.Image = Nothing
        Me.btn_Scroll.Values.Text = ""
        '
        'btn_GetEpg
        '
        Me.btn_GetEpg.Location = New System.Drawing.Point(208, 1)
        Me.btn_GetEpg.Margin = New System.Windows.Forms.Padding(0)
        Me.btn_GetEpg.Name = "btn_GetEpg"
        Me.btn_GetEpg.Size = New System.Drawing.Size(24, 24)
        Me.btn_GetEpg.StateNormal.Back.Image = My.Resources.Resources.epg_nom
        Me.btn_GetEpg.StateNormal.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_GetEpg.StateNormal.Content.Image.ImageH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Center
        Me.btn_GetEpg.StateNormal.Content.Image.ImageV = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Center
        Me.btn_GetEpg.StatePressed.Back.Image = My.Resources.Resources.epg_down
        Me.btn_GetEpg.StatePressed.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_GetEpg.StateTracking.Back.Image = My.Resources.Resources.epg_over
        Me.btn_GetEpg.StateTracking.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_GetEpg.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.btn_GetEpg, "番組表データを取得します")
        Me.btn_GetEpg.Values.ExtraText = ""
        Me.btn_GetEpg.Values.Image = Nothing
        Me.btn_GetEpg.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_GetEpg.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_GetEpg.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_GetEpg.Values.Text = ""
        '
        'btn_MoveNow
        '
        Me.btn_MoveNow.Location = New System.Drawing.Point(121, 1)
        Me.btn_MoveNow.Name = "btn_MoveNow"
        Me.btn_MoveNow.Size = New System.Drawing.Size(24, 24)
        Me.btn_MoveNow.StateNormal.Back.Image = My.Resources.Resources.time_nom
        Me.btn_MoveNow.StateNormal.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_MoveNow.StatePressed.Back.Image = My.Resources.Resources.time_down
        Me.btn_MoveNow.StatePressed.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_MoveNow.StateTracking.Back.Image = My.Resources.Resources.time_over
        Me.btn_MoveNow.StateTracking.Back.ImageStyle = CType(5, ComponentFactory.Krypton.Toolkit.PaletteImageStyle)
        Me.btn_MoveNow.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.btn_MoveNow, "現時間に移動します")
        Me.btn_MoveNow.Values.ExtraText = ""
        Me.btn_MoveNow.Values.Image = Nothing
        Me.btn_MoveNow.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_MoveNow.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_MoveNow.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_MoveNow.Values.Text = ""
        '
        'pb_Title
        '
        Me.pb_Title.Image = My.Resources.Resources.Title
        Me.pb_Title.InitialImage = My.Resources.Resources.Title
        Me.pb_Title.Location = New System.Drawing.Point(0, 0)
        Me.pb_Title.Margin = New System.Windows.Forms.Padding(0)
        Me.pb_Title.Name = "pb_Title"
        Me.pb_Title.Size = New System.Drawing.Size(110, 26)
        Me.pb_Title.TabIndex = 1
        Me.pb_Title.TabStop = false
        '
        'tab_Main
        '
        Me.tab_Main.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tab_Main.Controls.Add(Me.TabPage1)
        Me.tab_Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Main.Location = New System.Drawing.Point(0, 50)
        Me.tab_Main.Margin = New System.Windows.Forms.Padding(0)
        Me.tab_Main.Name = "tab_Main"
        Me.tab_Main.SelectedIndex = 0
        Me.tab_Main.Size = New System.Drawing.Size(1015, 676)
        Me.tab_Main.TabIndex = 20
        '
        'TabPage1
        '
        Me.TabPage1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TabPage1.Controls.Add(Me.pnl_Main)
        Me.TabPage1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(1)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(1)
        Me.TabPage1.Size = New System.Drawing.Size(1007, 648)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "08/10(土)"
        Me.TabPage1.UseVisualStyleBackColor = true
        '
        'pnl_Main
        '
        Me.pnl_Main.AutoScroll = true
        Me.pnl_Main.BackColor = System.Drawing.SystemColors.Window
        Me.pnl_Main.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl_Main.Controls.Add(Me.spl_Main)
        Me.pnl_Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Main.ForeColor = System.Drawing.SystemColors.Control
        Me.pnl_Main.Location = New System.Drawing.Point(1, 1)
        Me.pnl_Main.Margin = New System.Windows.Forms.Padding(1)
        Me.pnl_Main.Name = "pnl_Main"
        Me.pnl_Main.Size = New System.Drawing.Size(1001, 642)
        Me.pnl_Main.TabIndex = 0
        '
        'spl_Main
        '
        Me.spl_Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spl_Main.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.spl_Main.IsSplitterFixed = true
        Me.spl_Main.Location = New System.Drawing.Point(0, 0)
        Me.spl_Main.Margin = New System.Windows.Forms.Padding(0)
        Me.spl_Main.Name = "spl_Main"
        Me.spl_Main.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spl_Main.Panel1
        '
        Me.spl_Main.Panel1.Controls.Add(Me.spl_ColumnHeader)
        Me.spl_Main.Panel1MinSize = 40
        '
        'spl_Main.Panel2
        '
        Me.spl_Main.Panel2.Controls.Add(Me.spl_RowHeader)
        Me.spl_Main.Panel2MinSize = 40
        Me.spl_Main.Size = New System.Drawing.Size(997, 638)
        Me.spl_Main.SplitterDistance = 40
        Me.spl_Main.SplitterWidth = 1
        Me.spl_Main.TabIndex = 3
        '
        'spl_ColumnHeader
        '
        Me.spl_ColumnHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spl_ColumnHeader.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.spl_ColumnHeader.IsSplitterFixed = true
        Me.spl_ColumnHeader.Location = New System.Drawing.Point(0, 0)
        Me.spl_ColumnHeader.Margin = New System.Windows.Forms.Padding(0)
        Me.spl_ColumnHeader.Name = "spl_ColumnHeader"
        '
        'spl_ColumnHeader.Panel1
        '
        Me.spl_ColumnHeader.Panel1.Controls.Add(Me.kpl_HeaderLeft)
        Me.spl_ColumnHeader.Panel1MinSize = 40
        '
        'spl_ColumnHeader.Panel2
        '
        Me.spl_ColumnHeader.Panel2.Controls.Add(Me.pnl_ColumnHeader)
        Me.spl_ColumnHeader.Panel2MinSize = 40
        Me.spl_ColumnHeader.Size = New System.Drawing.Size(997, 40)
        Me.spl_ColumnHeader.SplitterDistance = 40
        Me.spl_ColumnHeader.SplitterWidth = 1
        Me.spl_ColumnHeader.TabIndex = 4
        '
        'kpl_HeaderLeft
        '
        Me.kpl_HeaderLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.kpl_HeaderLeft.Location = New System.Drawing.Point(0, 0)
        Me.kpl_HeaderLeft.Name = "kpl_HeaderLeft"
        Me.kpl_HeaderLeft.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.kpl_HeaderLeft.Size = New System.Drawing.Size(40, 40)
        Me.kpl_HeaderLeft.TabIndex = 0
        '
        'pnl_ColumnHeader
        '
        Me.pnl_ColumnHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_ColumnHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnl_ColumnHeader.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_ColumnHeader.Name = "pnl_ColumnHeader"
        Me.pnl_ColumnHeader.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.pnl_ColumnHeader.Size = New System.Drawing.Size(956, 40)
        Me.pnl_ColumnHeader.TabIndex = 2
        '
        'spl_RowHeader
        '
        Me.spl_RowHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spl_RowHeader.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.spl_RowHeader.IsSplitterFixed = true
        Me.spl_RowHeader.Location = New System.Drawing.Point(0, 0)
        Me.spl_RowHeader.Margin = New System.Windows.Forms.Padding(0)
        Me.spl_RowHeader.Name = "spl_RowHeader"
        '
        'spl_RowHeader.Panel1
        '
        Me.spl_RowHeader.Panel1.Controls.Add(Me.pnl_RowHeader)
        Me.spl_RowHeader.Panel1MinSize = 40
        '
        'spl_RowHeader.Panel2
        '
        Me.spl_RowHeader.Panel2.Controls.Add(Me.pnl_ProgramMain)
        Me.spl_RowHeader.Panel2MinSize = 40
        Me.spl_RowHeader.Size = New System.Drawing.Size(997, 597)
        Me.spl_RowHeader.SplitterDistance = 40
        Me.spl_RowHeader.SplitterWidth = 1
        Me.spl_RowHeader.TabIndex = 4
        '
        'pnl_RowHeader
        '
        Me.pnl_RowHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_RowHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnl_RowHeader.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_RowHeader.Name = "pnl_RowHeader"
        Me.pnl_RowHeader.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.pnl_RowHeader.Size = New System.Drawing.Size(40, 597)
        Me.pnl_RowHeader.TabIndex = 5
        '
        'pnl_ProgramMain
        '
        Me.pnl_ProgramMain.AutoScroll = true
        Me.pnl_ProgramMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_ProgramMain.Location = New System.Drawing.Point(0, 0)
        Me.pnl_ProgramMain.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_ProgramMain.Name = "pnl_ProgramMain"
        Me.pnl_ProgramMain.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.pnl_ProgramMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pnl_ProgramMain.Size = New System.Drawing.Size(956, 597)
        Me.pnl_ProgramMain.TabIndex = 1
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(143, 6)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(143, 6)
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.cms_TaskTray
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"),System.Drawing.Icon)
        Me.NotifyIcon1.Text = "EpgNavi"
        Me.NotifyIcon1.Visible = true
        '
        'cms_TaskTray
        '
        Me.cms_TaskTray.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cms_TaskTray.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_TrayOpen, Me.mnu_TrayGetEpg, Me.mnu_TrayGetRec, Me.mnu_TrayVersion, Me.mnu_TrayClose})
        Me.cms_TaskTray.Name = "cms_TaskTray"
        Me.cms_TaskTray.Size = New System.Drawing.Size(145, 114)
        '
        'mnu_TrayOpen
        '
        Me.mnu_TrayOpen.Name = "mnu_TrayOpen"
        Me.mnu_TrayOpen.Size = New System.Drawing.Size(144, 22)
        Me.mnu_TrayOpen.Text = "開く"
        '
        'mnu_TrayGetEpg
        '
        Me.mnu_TrayGetEpg.Name = "mnu_TrayGetEpg"
        Me.mnu_TrayGetEpg.Size = New System.Drawing.Size(144, 22)
        Me.mnu_TrayGetEpg.Text = "番組表取得"
        '
        'mnu_TrayGetRec
        '
        Me.mnu_TrayGetRec.Name = "mnu_TrayGetRec"
        Me.mnu_TrayGetRec.Size = New System.Drawing.Size(144, 22)
        Me.mnu_TrayGetRec.Text = "レコーダー取得"
        '
        'mnu_TrayVersion
        '
        Me.mnu_TrayVersion.Name = "mnu_TrayVersion"
        Me.mnu_TrayVersion.Size = New System.Drawing.Size(144, 22)
        Me.mnu_TrayVersion.Text = "バージョン情報"
        '
        'mnu_TrayClose
        '
        Me.mnu_TrayClose.Name = "mnu_TrayClose"
        Me.mnu_TrayClose.Size = New System.Drawing.Size(144, 22)
        Me.mnu_TrayClose.Text = "プログラム終了"
        '
        'cms_Program
        '
        Me.cms_Program.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cms_Program.Name = "cms_Program"
        Me.cms_Program.Size = New System.Drawing.Size(61, 4)
        '
        'cms_Reserved
        '
        Me.cms_Reserved.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cms_Reserved.Name = "cms_Reserved"
        Me.cms_Reserved.Size = New System.Drawing.Size(61, 4)
        '
        'cms_Channel
        '
        Me.cms_Channel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cms_Channel.Name = "cms_Channel"
        Me.cms_Channel.Size = New System.Drawing.Size(61, 4)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Size = New System.Drawing.Size(999, 614)
        Me.SplitContainer1.SplitterDistance = 333
        Me.SplitContainer1.TabIndex = 0
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = ""
        '
        'FormMain
        '
        Me.AllowButtonSpecToolTips = true
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 12!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1015, 746)
        Me.Controls.Add(Me.tlp_Form)
        Me.DoubleBuffered = true
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.KeyPreview = true
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "FormMain"
        Me.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.ProfessionalSystem
        Me.Text = "EpgNavi"
        Me.tlp_Form.ResumeLayout(false)
        Me.tlp_Form.PerformLayout
        Me.StatusStrip1.ResumeLayout(false)
        Me.StatusStrip1.PerformLayout
        CType(Me.kpl_Menu,System.ComponentModel.ISupportInitialize).EndInit
        Me.kpl_Menu.ResumeLayout(false)
        Me.kpl_Menu.PerformLayout
        Me.MenuStrip1.ResumeLayout(false)
        Me.MenuStrip1.PerformLayout
        Me.tlp_ToolBar.ResumeLayout(false)
        Me.pnl_HeaderRight.ResumeLayout(false)
        Me.pnl_Header.ResumeLayout(false)
        Me.pnl_Header.PerformLayout
        Me.pnl_HeaderLeft.ResumeLayout(false)
        CType(Me.pb_Title,System.ComponentModel.ISupportInitialize).EndInit
        Me.tab_Main.ResumeLayout(false)
        Me.TabPage1.ResumeLayout(false)
        Me.pnl_Main.ResumeLayout(false)
        Me.spl_Main.Panel1.ResumeLayout(false)
        Me.spl_Main.Panel2.ResumeLayout(false)
        Me.spl_Main.ResumeLayout(false)
        Me.spl_ColumnHeader.Panel1.ResumeLayout(false)
        Me.spl_ColumnHeader.Panel2.ResumeLayout(false)
        Me.spl_ColumnHeader.ResumeLayout(false)
        CType(Me.kpl_HeaderLeft,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.pnl_ColumnHeader,System.ComponentModel.ISupportInitialize).EndInit
        Me.spl_RowHeader.Panel1.ResumeLayout(false)
        Me.spl_RowHeader.Panel2.ResumeLayout(false)
        Me.spl_RowHeader.ResumeLayout(false)
        CType(Me.pnl_RowHeader,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.pnl_ProgramMain,System.ComponentModel.ISupportInitialize).EndInit
        Me.cms_TaskTray.ResumeLayout(false)
        Me.SplitContainer1.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub

End Class
