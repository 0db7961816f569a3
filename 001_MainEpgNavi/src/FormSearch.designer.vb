Imports ComponentFactory.Krypton.Toolkit
Partial Public Class FormSearch
    Inherits KryptonForm

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSearch))
        Me.pnl_Main = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.spl_Main = New System.Windows.Forms.SplitContainer()
        Me.tab_Search = New System.Windows.Forms.TabControl()
        Me.tab_SearchMain = New System.Windows.Forms.TabPage()
        Me.pnl_SearchBox = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.lbl_Time2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cmb_Date = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.txt_EndTime = New ComponentFactory.Krypton.Toolkit.KryptonMaskedTextBox()
        Me.txt_StartTime = New ComponentFactory.Krypton.Toolkit.KryptonMaskedTextBox()
        Me.cmb_Channel = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.cmb_Genre = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.cmb_GenreSub = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.KryptonLabel5 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lbl_GenreSub = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lbl_Genre = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lbl_Channel = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lbl_Time = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lbl_Date = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.gpb_Keyword = New System.Windows.Forms.GroupBox()
        Me.nud_Intelligent = New ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown()
        Me.cmb_Keyword = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.chk_SubTitle = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.lbl_Intelligent = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.chk_Detail = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.rdb_Intelligent = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.rdb_WordMatch = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.chk_Title = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.btn_Search = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.chk_ReserveCheck = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chk_Repeat = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chk_Favorite = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chk_End = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chk_New = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chk_PreDay = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.tab_Chase = New System.Windows.Forms.TabPage()
        Me.lst_Chase = New System.Windows.Forms.ListBox()
        Me.lbl_Chase = New System.Windows.Forms.Label()
        Me.btn_ChaseDel = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.tab_Favorite = New System.Windows.Forms.TabPage()
        Me.btn_FavoriteDel = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btn_FavoriteAdd = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.lst_Favorite = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_DataCount = New System.Windows.Forms.Label()
        Me.spl_List = New System.Windows.Forms.SplitContainer()
        Me.tab_Main = New System.Windows.Forms.TabControl()
        Me.tab_Program = New System.Windows.Forms.TabPage()
        Me.dgr_Program = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.FILE_NAME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CHANNEL_FILENAME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CHANNEL_CODE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DATA_DATE_Y = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DATA_DATE_M = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DATA_DATE_D = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RESERVED_ICON = New System.Windows.Forms.DataGridViewImageColumn()
        Me.YYYYMMDD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.START_TIME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.END_TIME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CHANNEL_NAME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TITLE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ICON_NEWENDREP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SUB_TITLE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DETAIL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GENRE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GENRE_SUB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ENCHO_FLAG = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ICON_OTHER = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.URL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IEPG_URL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.G_CODE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MEMO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Reserve = New System.Windows.Forms.TabPage()
        Me.dgr_Reserved = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.R_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.R_CHANNEL_CODE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.R_RESERVED_ICON = New System.Windows.Forms.DataGridViewImageColumn()
        Me.R_RUN_CHECK = New ComponentFactory.Krypton.Toolkit.KryptonDataGridViewCheckBoxColumn()
        Me.R_START_DATE_Y = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.R_START_DATE_M = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.R_START_DATE_D = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.R_END_DATE_Y = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.R_END_DATE_M = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.R_END_DATE_D = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.R_LOOP_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.R_RESERVE_DAY = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.R_START_TIME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.R_END_TIME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.R_CHANNEL_NAME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.R_TITLE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.R_SUB_TITLE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.R_DETAIL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.R_FILE_NAME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.R_COLOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.R_TUNER = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.R_PRIORITY = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.R_ENCHO_FLAG = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.R_RUN_FLAG = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.R_MEMO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txt_Description = New System.Windows.Forms.RichTextBox()
        Me.cms_Program = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cms_Reserved = New System.Windows.Forms.ContextMenuStrip(Me.components)
        CType(Me.pnl_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Main.SuspendLayout()
        Me.spl_Main.Panel1.SuspendLayout()
        Me.spl_Main.Panel2.SuspendLayout()
        Me.spl_Main.SuspendLayout()
        Me.tab_Search.SuspendLayout()
        Me.tab_SearchMain.SuspendLayout()
        CType(Me.pnl_SearchBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_SearchBox.SuspendLayout()
        Me.gpb_Keyword.SuspendLayout()
        Me.tab_Chase.SuspendLayout()
        Me.tab_Favorite.SuspendLayout()
        Me.spl_List.Panel1.SuspendLayout()
        Me.spl_List.Panel2.SuspendLayout()
        Me.spl_List.SuspendLayout()
        Me.tab_Main.SuspendLayout()
        Me.tab_Program.SuspendLayout()
        CType(Me.dgr_Program, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Reserve.SuspendLayout()
        CType(Me.dgr_Reserved, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnl_Main
        '
        Me.pnl_Main.Controls.Add(Me.spl_Main)
        Me.pnl_Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Main.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Main.Name = "pnl_Main"
        Me.pnl_Main.Size = New System.Drawing.Size(992, 673)
        Me.pnl_Main.TabIndex = 0
        '
        'spl_Main
        '
        Me.spl_Main.BackColor = System.Drawing.Color.AliceBlue
        Me.spl_Main.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.spl_Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spl_Main.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.spl_Main.IsSplitterFixed = True
        Me.spl_Main.Location = New System.Drawing.Point(0, 0)
        Me.spl_Main.Margin = New System.Windows.Forms.Padding(0)
        Me.spl_Main.Name = "spl_Main"
        '
        'spl_Main.Panel1
        '
        Me.spl_Main.Panel1.Controls.Add(Me.tab_Search)
        Me.spl_Main.Panel1.Controls.Add(Me.lbl_DataCount)
        Me.spl_Main.Panel1MinSize = 180
        '
        'spl_Main.Panel2
        '
        Me.spl_Main.Panel2.Controls.Add(Me.spl_List)
        Me.spl_Main.Size = New System.Drawing.Size(992, 673)
        Me.spl_Main.SplitterDistance = 190
        Me.spl_Main.SplitterWidth = 1
        Me.spl_Main.TabIndex = 2
        '
        'tab_Search
        '
        Me.tab_Search.Controls.Add(Me.tab_SearchMain)
        Me.tab_Search.Controls.Add(Me.tab_Chase)
        Me.tab_Search.Controls.Add(Me.tab_Favorite)
        Me.tab_Search.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Search.Location = New System.Drawing.Point(0, 22)
        Me.tab_Search.Margin = New System.Windows.Forms.Padding(0)
        Me.tab_Search.Name = "tab_Search"
        Me.tab_Search.SelectedIndex = 0
        Me.tab_Search.Size = New System.Drawing.Size(186, 647)
        Me.tab_Search.TabIndex = 0
        '
        'tab_SearchMain
        '
        Me.tab_SearchMain.Controls.Add(Me.pnl_SearchBox)
        Me.tab_SearchMain.Location = New System.Drawing.Point(4, 21)
        Me.tab_SearchMain.Margin = New System.Windows.Forms.Padding(0)
        Me.tab_SearchMain.Name = "tab_SearchMain"
        Me.tab_SearchMain.Size = New System.Drawing.Size(178, 622)
        Me.tab_SearchMain.TabIndex = 0
        Me.tab_SearchMain.Text = "検索"
        Me.tab_SearchMain.UseVisualStyleBackColor = True
        '
        'pnl_SearchBox
        '
        Me.pnl_SearchBox.AutoScroll = True
        Me.pnl_SearchBox.Controls.Add(Me.lbl_Time2)
        Me.pnl_SearchBox.Controls.Add(Me.cmb_Date)
        Me.pnl_SearchBox.Controls.Add(Me.txt_EndTime)
        Me.pnl_SearchBox.Controls.Add(Me.txt_StartTime)
        Me.pnl_SearchBox.Controls.Add(Me.cmb_Channel)
        Me.pnl_SearchBox.Controls.Add(Me.cmb_Genre)
        Me.pnl_SearchBox.Controls.Add(Me.cmb_GenreSub)
        Me.pnl_SearchBox.Controls.Add(Me.KryptonLabel5)
        Me.pnl_SearchBox.Controls.Add(Me.lbl_GenreSub)
        Me.pnl_SearchBox.Controls.Add(Me.lbl_Genre)
        Me.pnl_SearchBox.Controls.Add(Me.lbl_Channel)
        Me.pnl_SearchBox.Controls.Add(Me.lbl_Time)
        Me.pnl_SearchBox.Controls.Add(Me.lbl_Date)
        Me.pnl_SearchBox.Controls.Add(Me.gpb_Keyword)
        Me.pnl_SearchBox.Controls.Add(Me.btn_Search)
        Me.pnl_SearchBox.Controls.Add(Me.chk_ReserveCheck)
        Me.pnl_SearchBox.Controls.Add(Me.chk_Repeat)
        Me.pnl_SearchBox.Controls.Add(Me.chk_Favorite)
        Me.pnl_SearchBox.Controls.Add(Me.chk_End)
        Me.pnl_SearchBox.Controls.Add(Me.chk_New)
        Me.pnl_SearchBox.Controls.Add(Me.chk_PreDay)
        Me.pnl_SearchBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_SearchBox.Location = New System.Drawing.Point(0, 0)
        Me.pnl_SearchBox.Name = "pnl_SearchBox"
        Me.pnl_SearchBox.Size = New System.Drawing.Size(178, 622)
        Me.pnl_SearchBox.TabIndex = 44
        '
        'lbl_Time2
        '
        Me.lbl_Time2.Location = New System.Drawing.Point(73, 98)
        Me.lbl_Time2.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_Time2.Name = "lbl_Time2"
        Me.lbl_Time2.Size = New System.Drawing.Size(18, 16)
        Me.lbl_Time2.StateNormal.Padding = New System.Windows.Forms.Padding(0)
        Me.lbl_Time2.TabIndex = 50
        Me.lbl_Time2.Text = "～"
        Me.lbl_Time2.Values.ExtraText = ""
        Me.lbl_Time2.Values.Image = Nothing
        Me.lbl_Time2.Values.Text = "～"
        '
        'cmb_Date
        '
        Me.cmb_Date.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Date.DropDownWidth = 80
        Me.cmb_Date.FormattingEnabled = False
        Me.cmb_Date.Items.AddRange(New Object() {""})
        Me.cmb_Date.Location = New System.Drawing.Point(13, 26)
        Me.cmb_Date.Margin = New System.Windows.Forms.Padding(0)
        Me.cmb_Date.Name = "cmb_Date"
        Me.cmb_Date.Size = New System.Drawing.Size(95, 21)
        Me.cmb_Date.StateCommon.ComboBox.Back.Color1 = System.Drawing.Color.WhiteSmoke
        Me.cmb_Date.StateCommon.ComboBox.Border.DrawBorders = CType((((ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Top Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Bottom) _
            Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Left) _
            Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Right), ComponentFactory.Krypton.Toolkit.PaletteDrawBorders)
        Me.cmb_Date.TabIndex = 1
        '
        'txt_EndTime
        '
        Me.txt_EndTime.Culture = New System.Globalization.CultureInfo("ja-JP")
        Me.txt_EndTime.Location = New System.Drawing.Point(100, 94)
        Me.txt_EndTime.Mask = "00:00"
        Me.txt_EndTime.Name = "txt_EndTime"
        Me.txt_EndTime.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.txt_EndTime.Size = New System.Drawing.Size(50, 22)
        Me.txt_EndTime.TabIndex = 4
        Me.txt_EndTime.Text = "  :"
        Me.txt_EndTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_StartTime
        '
        Me.txt_StartTime.Culture = New System.Globalization.CultureInfo("ja-JP")
        Me.txt_StartTime.Location = New System.Drawing.Point(13, 94)
        Me.txt_StartTime.Mask = "00:00"
        Me.txt_StartTime.Name = "txt_StartTime"
        Me.txt_StartTime.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.txt_StartTime.Size = New System.Drawing.Size(50, 22)
        Me.txt_StartTime.TabIndex = 3
        Me.txt_StartTime.Text = "  :"
        Me.txt_StartTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmb_Channel
        '
        Me.cmb_Channel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Channel.DropDownWidth = 150
        Me.cmb_Channel.FormattingEnabled = False
        Me.cmb_Channel.Items.AddRange(New Object() {"アニメ", "映画"})
        Me.cmb_Channel.Location = New System.Drawing.Point(13, 140)
        Me.cmb_Channel.Margin = New System.Windows.Forms.Padding(0)
        Me.cmb_Channel.Name = "cmb_Channel"
        Me.cmb_Channel.Size = New System.Drawing.Size(139, 21)
        Me.cmb_Channel.StateCommon.ComboBox.Back.Color1 = System.Drawing.Color.WhiteSmoke
        Me.cmb_Channel.TabIndex = 5
        '
        'cmb_Genre
        '
        Me.cmb_Genre.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Genre.DropDownWidth = 200
        Me.cmb_Genre.FormattingEnabled = False
        Me.cmb_Genre.Location = New System.Drawing.Point(13, 183)
        Me.cmb_Genre.Margin = New System.Windows.Forms.Padding(0)
        Me.cmb_Genre.Name = "cmb_Genre"
        Me.cmb_Genre.Size = New System.Drawing.Size(139, 21)
        Me.cmb_Genre.StateCommon.ComboBox.Back.Color1 = System.Drawing.Color.WhiteSmoke
        Me.cmb_Genre.TabIndex = 6
        '
        'cmb_GenreSub
        '
        Me.cmb_GenreSub.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_GenreSub.DropDownWidth = 150
        Me.cmb_GenreSub.FormattingEnabled = False
        Me.cmb_GenreSub.Location = New System.Drawing.Point(13, 225)
        Me.cmb_GenreSub.Margin = New System.Windows.Forms.Padding(0)
        Me.cmb_GenreSub.Name = "cmb_GenreSub"
        Me.cmb_GenreSub.Size = New System.Drawing.Size(139, 21)
        Me.cmb_GenreSub.StateCommon.ComboBox.Back.Color1 = System.Drawing.Color.WhiteSmoke
        Me.cmb_GenreSub.TabIndex = 7
        '
        'KryptonLabel5
        '
        Me.KryptonLabel5.Location = New System.Drawing.Point(12, 497)
        Me.KryptonLabel5.Margin = New System.Windows.Forms.Padding(0)
        Me.KryptonLabel5.Name = "KryptonLabel5"
        Me.KryptonLabel5.Size = New System.Drawing.Size(159, 56)
        Me.KryptonLabel5.StateNormal.Padding = New System.Windows.Forms.Padding(0)
        Me.KryptonLabel5.TabIndex = 49
        Me.KryptonLabel5.Text = "登録ﾜｰﾄﾞにﾁｪｯｸすると" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "「登録ﾜｰﾄﾞ」タブで設定した" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "全てのｷｰﾜｰﾄﾞをORで繋げて" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "検索されます"
        Me.KryptonLabel5.Values.ExtraText = ""
        Me.KryptonLabel5.Values.Image = Nothing
        Me.KryptonLabel5.Values.Text = "登録ﾜｰﾄﾞにﾁｪｯｸすると" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "「登録ﾜｰﾄﾞ」タブで設定した" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "全てのｷｰﾜｰﾄﾞをORで繋げて" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "検索されます"
        '
        'lbl_GenreSub
        '
        Me.lbl_GenreSub.Location = New System.Drawing.Point(10, 207)
        Me.lbl_GenreSub.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_GenreSub.Name = "lbl_GenreSub"
        Me.lbl_GenreSub.Size = New System.Drawing.Size(67, 16)
        Me.lbl_GenreSub.StateNormal.Padding = New System.Windows.Forms.Padding(0)
        Me.lbl_GenreSub.TabIndex = 48
        Me.lbl_GenreSub.Text = "サブジャンル"
        Me.lbl_GenreSub.Values.ExtraText = ""
        Me.lbl_GenreSub.Values.Image = Nothing
        Me.lbl_GenreSub.Values.Text = "サブジャンル"
        '
        'lbl_Genre
        '
        Me.lbl_Genre.Location = New System.Drawing.Point(10, 165)
        Me.lbl_Genre.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_Genre.Name = "lbl_Genre"
        Me.lbl_Genre.Size = New System.Drawing.Size(46, 16)
        Me.lbl_Genre.StateNormal.Padding = New System.Windows.Forms.Padding(0)
        Me.lbl_Genre.TabIndex = 47
        Me.lbl_Genre.Text = "ジャンル"
        Me.lbl_Genre.Values.ExtraText = ""
        Me.lbl_Genre.Values.Image = Nothing
        Me.lbl_Genre.Values.Text = "ジャンル"
        '
        'lbl_Channel
        '
        Me.lbl_Channel.Location = New System.Drawing.Point(10, 120)
        Me.lbl_Channel.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_Channel.Name = "lbl_Channel"
        Me.lbl_Channel.Size = New System.Drawing.Size(56, 16)
        Me.lbl_Channel.StateNormal.Padding = New System.Windows.Forms.Padding(0)
        Me.lbl_Channel.TabIndex = 46
        Me.lbl_Channel.Text = "チャンネル"
        Me.lbl_Channel.Values.ExtraText = ""
        Me.lbl_Channel.Values.Image = Nothing
        Me.lbl_Channel.Values.Text = "チャンネル"
        '
        'lbl_Time
        '
        Me.lbl_Time.Location = New System.Drawing.Point(10, 74)
        Me.lbl_Time.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_Time.Name = "lbl_Time"
        Me.lbl_Time.Size = New System.Drawing.Size(59, 16)
        Me.lbl_Time.StateNormal.Padding = New System.Windows.Forms.Padding(0)
        Me.lbl_Time.TabIndex = 45
        Me.lbl_Time.Text = "開始時間"
        Me.lbl_Time.Values.ExtraText = ""
        Me.lbl_Time.Values.Image = Nothing
        Me.lbl_Time.Values.Text = "開始時間"
        '
        'lbl_Date
        '
        Me.lbl_Date.Location = New System.Drawing.Point(10, 8)
        Me.lbl_Date.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl_Date.Name = "lbl_Date"
        Me.lbl_Date.Size = New System.Drawing.Size(32, 16)
        Me.lbl_Date.StateNormal.Padding = New System.Windows.Forms.Padding(0)
        Me.lbl_Date.TabIndex = 44
        Me.lbl_Date.Text = "日付"
        Me.lbl_Date.Values.ExtraText = ""
        Me.lbl_Date.Values.Image = Nothing
        Me.lbl_Date.Values.Text = "日付"
        '
        'gpb_Keyword
        '
        Me.gpb_Keyword.BackColor = System.Drawing.Color.Transparent
        Me.gpb_Keyword.Controls.Add(Me.nud_Intelligent)
        Me.gpb_Keyword.Controls.Add(Me.cmb_Keyword)
        Me.gpb_Keyword.Controls.Add(Me.chk_SubTitle)
        Me.gpb_Keyword.Controls.Add(Me.lbl_Intelligent)
        Me.gpb_Keyword.Controls.Add(Me.chk_Detail)
        Me.gpb_Keyword.Controls.Add(Me.rdb_Intelligent)
        Me.gpb_Keyword.Controls.Add(Me.rdb_WordMatch)
        Me.gpb_Keyword.Controls.Add(Me.chk_Title)
        Me.gpb_Keyword.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.gpb_Keyword.Location = New System.Drawing.Point(6, 252)
        Me.gpb_Keyword.Name = "gpb_Keyword"
        Me.gpb_Keyword.Size = New System.Drawing.Size(159, 136)
        Me.gpb_Keyword.TabIndex = 8
        Me.gpb_Keyword.TabStop = False
        Me.gpb_Keyword.Text = "キーワード"
        '
        'nud_Intelligent
        '
        Me.nud_Intelligent.Enabled = False
        Me.nud_Intelligent.Location = New System.Drawing.Point(105, 55)
        Me.nud_Intelligent.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.nud_Intelligent.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nud_Intelligent.Name = "nud_Intelligent"
        Me.nud_Intelligent.Size = New System.Drawing.Size(39, 20)
        Me.nud_Intelligent.TabIndex = 12
        Me.nud_Intelligent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nud_Intelligent.Value = New Decimal(New Integer() {70, 0, 0, 0})
        '
        'cmb_Keyword
        '
        Me.cmb_Keyword.DropDownWidth = 97
        Me.cmb_Keyword.FormattingEnabled = False
        Me.cmb_Keyword.Location = New System.Drawing.Point(8, 104)
        Me.cmb_Keyword.Margin = New System.Windows.Forms.Padding(0)
        Me.cmb_Keyword.Name = "cmb_Keyword"
        Me.cmb_Keyword.Size = New System.Drawing.Size(139, 21)
        Me.cmb_Keyword.TabIndex = 15
        '
        'chk_SubTitle
        '
        Me.chk_SubTitle.Checked = True
        Me.chk_SubTitle.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_SubTitle.Location = New System.Drawing.Point(8, 80)
        Me.chk_SubTitle.Name = "chk_SubTitle"
        Me.chk_SubTitle.Size = New System.Drawing.Size(85, 18)
        Me.chk_SubTitle.TabIndex = 13
        Me.chk_SubTitle.Text = "サブタイトル"
        Me.chk_SubTitle.Values.ExtraText = ""
        Me.chk_SubTitle.Values.Image = Nothing
        Me.chk_SubTitle.Values.Text = "サブタイトル"
        '
        'lbl_Intelligent
        '
        Me.lbl_Intelligent.Location = New System.Drawing.Point(142, 57)
        Me.lbl_Intelligent.Name = "lbl_Intelligent"
        Me.lbl_Intelligent.Size = New System.Drawing.Size(21, 18)
        Me.lbl_Intelligent.TabIndex = 15
        Me.lbl_Intelligent.Text = "%"
        Me.lbl_Intelligent.Values.ExtraText = ""
        Me.lbl_Intelligent.Values.Image = Nothing
        Me.lbl_Intelligent.Values.Text = "%"
        '
        'chk_Detail
        '
        Me.chk_Detail.Checked = True
        Me.chk_Detail.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Detail.Location = New System.Drawing.Point(104, 80)
        Me.chk_Detail.Name = "chk_Detail"
        Me.chk_Detail.Size = New System.Drawing.Size(51, 18)
        Me.chk_Detail.TabIndex = 14
        Me.chk_Detail.Text = "説明"
        Me.chk_Detail.Values.ExtraText = ""
        Me.chk_Detail.Values.Image = Nothing
        Me.chk_Detail.Values.Text = "説明"
        '
        'rdb_Intelligent
        '
        Me.rdb_Intelligent.Location = New System.Drawing.Point(9, 57)
        Me.rdb_Intelligent.Name = "rdb_Intelligent"
        Me.rdb_Intelligent.Size = New System.Drawing.Size(93, 18)
        Me.rdb_Intelligent.TabIndex = 11
        Me.rdb_Intelligent.Text = "あいまい検索"
        Me.rdb_Intelligent.Values.ExtraText = ""
        Me.rdb_Intelligent.Values.Image = Nothing
        Me.rdb_Intelligent.Values.Text = "あいまい検索"
        '
        'rdb_WordMatch
        '
        Me.rdb_WordMatch.Checked = True
        Me.rdb_WordMatch.Location = New System.Drawing.Point(9, 36)
        Me.rdb_WordMatch.Name = "rdb_WordMatch"
        Me.rdb_WordMatch.Size = New System.Drawing.Size(131, 18)
        Me.rdb_WordMatch.TabIndex = 10
        Me.rdb_WordMatch.Text = "部分完全一致検索"
        Me.rdb_WordMatch.Values.ExtraText = ""
        Me.rdb_WordMatch.Values.Image = Nothing
        Me.rdb_WordMatch.Values.Text = "部分完全一致検索"
        '
        'chk_Title
        '
        Me.chk_Title.Checked = True
        Me.chk_Title.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Title.Location = New System.Drawing.Point(8, 15)
        Me.chk_Title.Name = "chk_Title"
        Me.chk_Title.Size = New System.Drawing.Size(63, 18)
        Me.chk_Title.TabIndex = 9
        Me.chk_Title.Text = "タイトル"
        Me.chk_Title.Values.ExtraText = ""
        Me.chk_Title.Values.Image = Nothing
        Me.chk_Title.Values.Text = "タイトル"
        '
        'btn_Search
        '
        Me.btn_Search.Location = New System.Drawing.Point(14, 458)
        Me.btn_Search.Name = "btn_Search"
        Me.btn_Search.Size = New System.Drawing.Size(142, 28)
        Me.btn_Search.TabIndex = 30
        Me.btn_Search.Text = "検索実行"
        Me.btn_Search.Values.ExtraText = ""
        Me.btn_Search.Values.Image = Nothing
        Me.btn_Search.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_Search.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_Search.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_Search.Values.Text = "検索実行"
        '
        'chk_ReserveCheck
        '
        Me.chk_ReserveCheck.Location = New System.Drawing.Point(16, 414)
        Me.chk_ReserveCheck.Name = "chk_ReserveCheck"
        Me.chk_ReserveCheck.Size = New System.Drawing.Size(110, 18)
        Me.chk_ReserveCheck.TabIndex = 20
        Me.chk_ReserveCheck.Text = "予約ずれチェック"
        Me.chk_ReserveCheck.Values.ExtraText = ""
        Me.chk_ReserveCheck.Values.Image = Nothing
        Me.chk_ReserveCheck.Values.Text = "予約ずれチェック"
        '
        'chk_Repeat
        '
        Me.chk_Repeat.Location = New System.Drawing.Point(105, 394)
        Me.chk_Repeat.Name = "chk_Repeat"
        Me.chk_Repeat.Size = New System.Drawing.Size(37, 18)
        Me.chk_Repeat.TabIndex = 19
        Me.chk_Repeat.Text = "再"
        Me.chk_Repeat.Values.ExtraText = ""
        Me.chk_Repeat.Values.Image = Nothing
        Me.chk_Repeat.Values.Text = "再"
        '
        'chk_Favorite
        '
        Me.chk_Favorite.Location = New System.Drawing.Point(16, 435)
        Me.chk_Favorite.Name = "chk_Favorite"
        Me.chk_Favorite.Size = New System.Drawing.Size(82, 18)
        Me.chk_Favorite.TabIndex = 21
        Me.chk_Favorite.Text = "登録ワード"
        Me.chk_Favorite.Values.ExtraText = ""
        Me.chk_Favorite.Values.Image = Nothing
        Me.chk_Favorite.Values.Text = "登録ワード"
        '
        'chk_End
        '
        Me.chk_End.Location = New System.Drawing.Point(61, 394)
        Me.chk_End.Name = "chk_End"
        Me.chk_End.Size = New System.Drawing.Size(37, 18)
        Me.chk_End.TabIndex = 18
        Me.chk_End.Text = "終"
        Me.chk_End.Values.ExtraText = ""
        Me.chk_End.Values.Image = Nothing
        Me.chk_End.Values.Text = "終"
        '
        'chk_New
        '
        Me.chk_New.Location = New System.Drawing.Point(16, 394)
        Me.chk_New.Name = "chk_New"
        Me.chk_New.Size = New System.Drawing.Size(37, 18)
        Me.chk_New.TabIndex = 17
        Me.chk_New.Text = "新"
        Me.chk_New.Values.ExtraText = ""
        Me.chk_New.Values.Image = Nothing
        Me.chk_New.Values.Text = "新"
        '
        'chk_PreDay
        '
        Me.chk_PreDay.Location = New System.Drawing.Point(14, 52)
        Me.chk_PreDay.Name = "chk_PreDay"
        Me.chk_PreDay.Size = New System.Drawing.Size(143, 18)
        Me.chk_PreDay.TabIndex = 2
        Me.chk_PreDay.Text = "0時～4時を前日計算"
        Me.chk_PreDay.Values.ExtraText = ""
        Me.chk_PreDay.Values.Image = Nothing
        Me.chk_PreDay.Values.Text = "0時～4時を前日計算"
        '
        'tab_Chase
        '
        Me.tab_Chase.Controls.Add(Me.lst_Chase)
        Me.tab_Chase.Controls.Add(Me.lbl_Chase)
        Me.tab_Chase.Controls.Add(Me.btn_ChaseDel)
        Me.tab_Chase.Location = New System.Drawing.Point(4, 21)
        Me.tab_Chase.Margin = New System.Windows.Forms.Padding(0)
        Me.tab_Chase.Name = "tab_Chase"
        Me.tab_Chase.Size = New System.Drawing.Size(178, 622)
        Me.tab_Chase.TabIndex = 1
        Me.tab_Chase.Text = "追跡"
        Me.tab_Chase.UseVisualStyleBackColor = True
        '
        'lst_Chase
        '
        Me.lst_Chase.FormattingEnabled = True
        Me.lst_Chase.ItemHeight = 12
        Me.lst_Chase.Location = New System.Drawing.Point(9, 40)
        Me.lst_Chase.Name = "lst_Chase"
        Me.lst_Chase.Size = New System.Drawing.Size(153, 544)
        Me.lst_Chase.TabIndex = 40
        '
        'lbl_Chase
        '
        Me.lbl_Chase.AutoSize = True
        Me.lbl_Chase.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lbl_Chase.Location = New System.Drawing.Point(10, 11)
        Me.lbl_Chase.Name = "lbl_Chase"
        Me.lbl_Chase.Size = New System.Drawing.Size(144, 24)
        Me.lbl_Chase.TabIndex = 38
        Me.lbl_Chase.Text = "番組追跡" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ダブルクリックで絞り込まれます"
        '
        'btn_ChaseDel
        '
        Me.btn_ChaseDel.Location = New System.Drawing.Point(99, 589)
        Me.btn_ChaseDel.Name = "btn_ChaseDel"
        Me.btn_ChaseDel.Size = New System.Drawing.Size(63, 25)
        Me.btn_ChaseDel.TabIndex = 50
        Me.btn_ChaseDel.Text = "削除"
        Me.btn_ChaseDel.Values.ExtraText = ""
        Me.btn_ChaseDel.Values.Image = Nothing
        Me.btn_ChaseDel.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_ChaseDel.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_ChaseDel.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_ChaseDel.Values.Text = "削除"
        '
        'tab_Favorite
        '
        Me.tab_Favorite.Controls.Add(Me.btn_FavoriteDel)
        Me.tab_Favorite.Controls.Add(Me.btn_FavoriteAdd)
        Me.tab_Favorite.Controls.Add(Me.lst_Favorite)
        Me.tab_Favorite.Controls.Add(Me.Label1)
        Me.tab_Favorite.Location = New System.Drawing.Point(4, 21)
        Me.tab_Favorite.Name = "tab_Favorite"
        Me.tab_Favorite.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Favorite.Size = New System.Drawing.Size(178, 622)
        Me.tab_Favorite.TabIndex = 2
        Me.tab_Favorite.Text = "登録ﾜｰﾄﾞ"
        Me.tab_Favorite.UseVisualStyleBackColor = True
        '
        'btn_FavoriteDel
        '
        Me.btn_FavoriteDel.Location = New System.Drawing.Point(99, 589)
        Me.btn_FavoriteDel.Name = "btn_FavoriteDel"
        Me.btn_FavoriteDel.Size = New System.Drawing.Size(63, 25)
        Me.btn_FavoriteDel.TabIndex = 80
        Me.btn_FavoriteDel.Text = "削除"
        Me.btn_FavoriteDel.Values.ExtraText = ""
        Me.btn_FavoriteDel.Values.Image = Nothing
        Me.btn_FavoriteDel.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_FavoriteDel.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_FavoriteDel.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_FavoriteDel.Values.Text = "削除"
        '
        'btn_FavoriteAdd
        '
        Me.btn_FavoriteAdd.Location = New System.Drawing.Point(9, 589)
        Me.btn_FavoriteAdd.Name = "btn_FavoriteAdd"
        Me.btn_FavoriteAdd.Size = New System.Drawing.Size(63, 25)
        Me.btn_FavoriteAdd.TabIndex = 70
        Me.btn_FavoriteAdd.Text = "追加"
        Me.btn_FavoriteAdd.Values.ExtraText = ""
        Me.btn_FavoriteAdd.Values.Image = Nothing
        Me.btn_FavoriteAdd.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_FavoriteAdd.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_FavoriteAdd.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_FavoriteAdd.Values.Text = "追加"
        '
        'lst_Favorite
        '
        Me.lst_Favorite.FormattingEnabled = True
        Me.lst_Favorite.ItemHeight = 12
        Me.lst_Favorite.Location = New System.Drawing.Point(9, 40)
        Me.lst_Favorite.Name = "lst_Favorite"
        Me.lst_Favorite.Size = New System.Drawing.Size(153, 544)
        Me.lst_Favorite.TabIndex = 60
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label1.Location = New System.Drawing.Point(10, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 24)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "登録キーワード" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ダブルクリックで絞り込まれます"
        '
        'lbl_DataCount
        '
        Me.lbl_DataCount.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbl_DataCount.Location = New System.Drawing.Point(0, 0)
        Me.lbl_DataCount.Name = "lbl_DataCount"
        Me.lbl_DataCount.Size = New System.Drawing.Size(186, 22)
        Me.lbl_DataCount.TabIndex = 26
        Me.lbl_DataCount.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'spl_List
        '
        Me.spl_List.BackColor = System.Drawing.Color.AliceBlue
        Me.spl_List.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.spl_List.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spl_List.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.spl_List.Location = New System.Drawing.Point(0, 0)
        Me.spl_List.Margin = New System.Windows.Forms.Padding(0)
        Me.spl_List.Name = "spl_List"
        Me.spl_List.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spl_List.Panel1
        '
        Me.spl_List.Panel1.Controls.Add(Me.tab_Main)
        Me.spl_List.Panel1MinSize = 300
        '
        'spl_List.Panel2
        '
        Me.spl_List.Panel2.Controls.Add(Me.txt_Description)
        Me.spl_List.Panel2MinSize = 150
        Me.spl_List.Size = New System.Drawing.Size(801, 673)
        Me.spl_List.SplitterDistance = 522
        Me.spl_List.SplitterWidth = 1
        Me.spl_List.TabIndex = 3
        '
        'tab_Main
        '
        Me.tab_Main.Controls.Add(Me.tab_Program)
        Me.tab_Main.Controls.Add(Me.tab_Reserve)
        Me.tab_Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Main.Location = New System.Drawing.Point(0, 0)
        Me.tab_Main.Margin = New System.Windows.Forms.Padding(0)
        Me.tab_Main.Name = "tab_Main"
        Me.tab_Main.SelectedIndex = 0
        Me.tab_Main.Size = New System.Drawing.Size(797, 518)
        Me.tab_Main.TabIndex = 2
        '
        'tab_Program
        '
        Me.tab_Program.Controls.Add(Me.dgr_Program)
        Me.tab_Program.Location = New System.Drawing.Point(4, 21)
        Me.tab_Program.Margin = New System.Windows.Forms.Padding(0)
        Me.tab_Program.Name = "tab_Program"
        Me.tab_Program.Size = New System.Drawing.Size(789, 493)
        Me.tab_Program.TabIndex = 0
        Me.tab_Program.Text = "番組情報"
        Me.tab_Program.UseVisualStyleBackColor = True
        '
        'dgr_Program
        '
        Me.dgr_Program.AllowUserToAddRows = False
        Me.dgr_Program.AllowUserToDeleteRows = False
        Me.dgr_Program.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgr_Program.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgr_Program.ColumnHeadersHeight = 24
        Me.dgr_Program.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgr_Program.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FILE_NAME, Me.ID, Me.CHANNEL_FILENAME, Me.CHANNEL_CODE, Me.DATA_DATE_Y, Me.DATA_DATE_M, Me.DATA_DATE_D, Me.RESERVED_ICON, Me.YYYYMMDD, Me.START_TIME, Me.END_TIME, Me.CHANNEL_NAME, Me.TITLE, Me.ICON_NEWENDREP, Me.SUB_TITLE, Me.DETAIL, Me.GENRE, Me.GENRE_SUB, Me.ENCHO_FLAG, Me.ICON_OTHER, Me.URL, Me.IEPG_URL, Me.G_CODE, Me.MEMO})
        Me.dgr_Program.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgr_Program.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgr_Program.GridStyles.Style = ComponentFactory.Krypton.Toolkit.DataGridViewStyle.Sheet
        Me.dgr_Program.GridStyles.StyleBackground = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.dgr_Program.GridStyles.StyleColumn = ComponentFactory.Krypton.Toolkit.GridStyle.Sheet
        Me.dgr_Program.GridStyles.StyleDataCells = ComponentFactory.Krypton.Toolkit.GridStyle.Sheet
        Me.dgr_Program.GridStyles.StyleRow = ComponentFactory.Krypton.Toolkit.GridStyle.Sheet
        Me.dgr_Program.Location = New System.Drawing.Point(0, 0)
        Me.dgr_Program.Margin = New System.Windows.Forms.Padding(0)
        Me.dgr_Program.Name = "dgr_Program"
        Me.dgr_Program.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2007Silver
        Me.dgr_Program.ReadOnly = True
        Me.dgr_Program.RowHeadersVisible = False
        Me.dgr_Program.RowTemplate.Height = 21
        Me.dgr_Program.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgr_Program.Size = New System.Drawing.Size(789, 493)
        Me.dgr_Program.StateCommon.BackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.dgr_Program.TabIndex = 1
        '
        'FILE_NAME
        '
        Me.FILE_NAME.DataPropertyName = "FILE_NAME"
        Me.FILE_NAME.HeaderText = "ファイル名"
        Me.FILE_NAME.Name = "FILE_NAME"
        Me.FILE_NAME.ReadOnly = True
        Me.FILE_NAME.Visible = False
        '
        'ID
        '
        Me.ID.DataPropertyName = "ID"
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        Me.ID.Visible = False
        '
        'CHANNEL_FILENAME
        '
        Me.CHANNEL_FILENAME.DataPropertyName = "CHANNEL_FILENAME"
        Me.CHANNEL_FILENAME.HeaderText = "チャンネルファイル名"
        Me.CHANNEL_FILENAME.Name = "CHANNEL_FILENAME"
        Me.CHANNEL_FILENAME.ReadOnly = True
        Me.CHANNEL_FILENAME.Visible = False
        '
        'CHANNEL_CODE
        '
        Me.CHANNEL_CODE.DataPropertyName = "CHANNEL_CODE"
        Me.CHANNEL_CODE.HeaderText = "チャンネルコード"
        Me.CHANNEL_CODE.Name = "CHANNEL_CODE"
        Me.CHANNEL_CODE.ReadOnly = True
        Me.CHANNEL_CODE.Visible = False
        '
        'DATA_DATE_Y
        '
        Me.DATA_DATE_Y.DataPropertyName = "DATA_DATE_Y"
        Me.DATA_DATE_Y.HeaderText = "年"
        Me.DATA_DATE_Y.Name = "DATA_DATE_Y"
        Me.DATA_DATE_Y.ReadOnly = True
        Me.DATA_DATE_Y.Visible = False
        Me.DATA_DATE_Y.Width = 40
        '
        'DATA_DATE_M
        '
        Me.DATA_DATE_M.DataPropertyName = "DATA_DATE_M"
        Me.DATA_DATE_M.HeaderText = "月"
        Me.DATA_DATE_M.Name = "DATA_DATE_M"
        Me.DATA_DATE_M.ReadOnly = True
        Me.DATA_DATE_M.Visible = False
        Me.DATA_DATE_M.Width = 30
        '
        'DATA_DATE_D
        '
        Me.DATA_DATE_D.DataPropertyName = "DATA_DATE_D"
        Me.DATA_DATE_D.HeaderText = "日"
        Me.DATA_DATE_D.Name = "DATA_DATE_D"
        Me.DATA_DATE_D.ReadOnly = True
        Me.DATA_DATE_D.Visible = False
        Me.DATA_DATE_D.Width = 30
        '
        'RESERVED_ICON
        '
        Me.RESERVED_ICON.DataPropertyName = "RESERVED_ICON"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.RESERVED_ICON.DefaultCellStyle = DataGridViewCellStyle7
        Me.RESERVED_ICON.HeaderText = "予"
        Me.RESERVED_ICON.Name = "RESERVED_ICON"
        Me.RESERVED_ICON.ReadOnly = True
        Me.RESERVED_ICON.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.RESERVED_ICON.Width = 30
        '
        'YYYYMMDD
        '
        Me.YYYYMMDD.DataPropertyName = "YYYYMMDD"
        Me.YYYYMMDD.HeaderText = "年月日"
        Me.YYYYMMDD.Name = "YYYYMMDD"
        Me.YYYYMMDD.ReadOnly = True
        Me.YYYYMMDD.Width = 80
        '
        'START_TIME
        '
        Me.START_TIME.DataPropertyName = "START_TIME"
        Me.START_TIME.HeaderText = "開始"
        Me.START_TIME.Name = "START_TIME"
        Me.START_TIME.ReadOnly = True
        Me.START_TIME.Width = 50
        '
        'END_TIME
        '
        Me.END_TIME.DataPropertyName = "END_TIME"
        Me.END_TIME.HeaderText = "終了"
        Me.END_TIME.Name = "END_TIME"
        Me.END_TIME.ReadOnly = True
        Me.END_TIME.Width = 50
        '
        'CHANNEL_NAME
        '
        Me.CHANNEL_NAME.DataPropertyName = "CHANNEL_NAME"
        Me.CHANNEL_NAME.HeaderText = "チャンネル"
        Me.CHANNEL_NAME.Name = "CHANNEL_NAME"
        Me.CHANNEL_NAME.ReadOnly = True
        Me.CHANNEL_NAME.Width = 80
        '
        'TITLE
        '
        Me.TITLE.DataPropertyName = "TITLE"
        Me.TITLE.HeaderText = "タイトル"
        Me.TITLE.Name = "TITLE"
        Me.TITLE.ReadOnly = True
        Me.TITLE.Width = 170
        '
        'ICON_NEWENDREP
        '
        Me.ICON_NEWENDREP.DataPropertyName = "ICON_NEWENDREP"
        Me.ICON_NEWENDREP.HeaderText = "新終再"
        Me.ICON_NEWENDREP.Name = "ICON_NEWENDREP"
        Me.ICON_NEWENDREP.ReadOnly = True
        Me.ICON_NEWENDREP.Width = 50
        '
        'SUB_TITLE
        '
        Me.SUB_TITLE.DataPropertyName = "SUB_TITLE"
        Me.SUB_TITLE.HeaderText = "サブタイトル"
        Me.SUB_TITLE.Name = "SUB_TITLE"
        Me.SUB_TITLE.ReadOnly = True
        Me.SUB_TITLE.Width = 80
        '
        'DETAIL
        '
        Me.DETAIL.DataPropertyName = "DETAIL"
        Me.DETAIL.HeaderText = "説明"
        Me.DETAIL.Name = "DETAIL"
        Me.DETAIL.ReadOnly = True
        Me.DETAIL.Width = 80
        '
        'GENRE
        '
        Me.GENRE.DataPropertyName = "GENRE"
        Me.GENRE.HeaderText = "ジャンル"
        Me.GENRE.Name = "GENRE"
        Me.GENRE.ReadOnly = True
        Me.GENRE.Width = 60
        '
        'GENRE_SUB
        '
        Me.GENRE_SUB.DataPropertyName = "GENRE_SUB"
        Me.GENRE_SUB.HeaderText = "ジャンル2"
        Me.GENRE_SUB.Name = "GENRE_SUB"
        Me.GENRE_SUB.ReadOnly = True
        Me.GENRE_SUB.Visible = False
        '
        'ENCHO_FLAG
        '
        Me.ENCHO_FLAG.DataPropertyName = "ENCHO_FLAG"
        Me.ENCHO_FLAG.HeaderText = "延長"
        Me.ENCHO_FLAG.Name = "ENCHO_FLAG"
        Me.ENCHO_FLAG.ReadOnly = True
        Me.ENCHO_FLAG.Width = 35
        '
        'ICON_OTHER
        '
        Me.ICON_OTHER.DataPropertyName = "ICON_OTHER"
        Me.ICON_OTHER.HeaderText = "その他"
        Me.ICON_OTHER.Name = "ICON_OTHER"
        Me.ICON_OTHER.ReadOnly = True
        Me.ICON_OTHER.Visible = False
        Me.ICON_OTHER.Width = 40
        '
        'URL
        '
        Me.URL.DataPropertyName = "URL"
        Me.URL.HeaderText = "URL"
        Me.URL.Name = "URL"
        Me.URL.ReadOnly = True
        Me.URL.Visible = False
        '
        'IEPG_URL
        '
        Me.IEPG_URL.DataPropertyName = "IEPG_URL"
        Me.IEPG_URL.HeaderText = "IEPG"
        Me.IEPG_URL.Name = "IEPG_URL"
        Me.IEPG_URL.ReadOnly = True
        Me.IEPG_URL.Visible = False
        '
        'G_CODE
        '
        Me.G_CODE.DataPropertyName = "G_CODE"
        Me.G_CODE.HeaderText = "G_CODE"
        Me.G_CODE.Name = "G_CODE"
        Me.G_CODE.ReadOnly = True
        Me.G_CODE.Visible = False
        '
        'MEMO
        '
        Me.MEMO.DataPropertyName = "MEMO"
        Me.MEMO.HeaderText = "メモ"
        Me.MEMO.Name = "MEMO"
        Me.MEMO.ReadOnly = True
        Me.MEMO.Visible = False
        '
        'tab_Reserve
        '
        Me.tab_Reserve.Controls.Add(Me.dgr_Reserved)
        Me.tab_Reserve.Location = New System.Drawing.Point(4, 21)
        Me.tab_Reserve.Margin = New System.Windows.Forms.Padding(0)
        Me.tab_Reserve.Name = "tab_Reserve"
        Me.tab_Reserve.Size = New System.Drawing.Size(789, 493)
        Me.tab_Reserve.TabIndex = 1
        Me.tab_Reserve.Text = "予約情報"
        Me.tab_Reserve.UseVisualStyleBackColor = True
        '
        'dgr_Reserved
        '
        Me.dgr_Reserved.AllowUserToAddRows = False
        Me.dgr_Reserved.AllowUserToDeleteRows = False
        Me.dgr_Reserved.AllowUserToResizeRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgr_Reserved.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgr_Reserved.ColumnHeadersHeight = 24
        Me.dgr_Reserved.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgr_Reserved.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.R_ID, Me.R_CHANNEL_CODE, Me.R_RESERVED_ICON, Me.R_RUN_CHECK, Me.R_START_DATE_Y, Me.R_START_DATE_M, Me.R_START_DATE_D, Me.R_END_DATE_Y, Me.R_END_DATE_M, Me.R_END_DATE_D, Me.R_LOOP_DATE, Me.R_RESERVE_DAY, Me.R_START_TIME, Me.R_END_TIME, Me.R_CHANNEL_NAME, Me.R_TITLE, Me.R_SUB_TITLE, Me.R_DETAIL, Me.R_FILE_NAME, Me.R_COLOR, Me.R_TUNER, Me.R_PRIORITY, Me.R_ENCHO_FLAG, Me.R_RUN_FLAG, Me.R_MEMO})
        Me.dgr_Reserved.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgr_Reserved.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgr_Reserved.GridStyles.Style = ComponentFactory.Krypton.Toolkit.DataGridViewStyle.Sheet
        Me.dgr_Reserved.GridStyles.StyleBackground = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.dgr_Reserved.GridStyles.StyleColumn = ComponentFactory.Krypton.Toolkit.GridStyle.Sheet
        Me.dgr_Reserved.GridStyles.StyleDataCells = ComponentFactory.Krypton.Toolkit.GridStyle.Sheet
        Me.dgr_Reserved.GridStyles.StyleRow = ComponentFactory.Krypton.Toolkit.GridStyle.Sheet
        Me.dgr_Reserved.Location = New System.Drawing.Point(0, 0)
        Me.dgr_Reserved.Margin = New System.Windows.Forms.Padding(0)
        Me.dgr_Reserved.Name = "dgr_Reserved"
        Me.dgr_Reserved.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2007Silver
        Me.dgr_Reserved.ReadOnly = True
        Me.dgr_Reserved.RowHeadersVisible = False
        Me.dgr_Reserved.RowTemplate.Height = 21
        Me.dgr_Reserved.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgr_Reserved.Size = New System.Drawing.Size(789, 493)
        Me.dgr_Reserved.StateCommon.BackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.dgr_Reserved.TabIndex = 2
        '
        'R_ID
        '
        Me.R_ID.DataPropertyName = "ID"
        Me.R_ID.HeaderText = "ID"
        Me.R_ID.Name = "R_ID"
        Me.R_ID.ReadOnly = True
        Me.R_ID.Visible = False
        '
        'R_CHANNEL_CODE
        '
        Me.R_CHANNEL_CODE.DataPropertyName = "CHANNEL_CODE"
        Me.R_CHANNEL_CODE.HeaderText = "チャンネルコード"
        Me.R_CHANNEL_CODE.Name = "R_CHANNEL_CODE"
        Me.R_CHANNEL_CODE.ReadOnly = True
        Me.R_CHANNEL_CODE.Visible = False
        '
        'R_RESERVED_ICON
        '
        Me.R_RESERVED_ICON.DataPropertyName = "RESERVED_ICON"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.R_RESERVED_ICON.DefaultCellStyle = DataGridViewCellStyle3
        Me.R_RESERVED_ICON.HeaderText = "予"
        Me.R_RESERVED_ICON.Name = "R_RESERVED_ICON"
        Me.R_RESERVED_ICON.ReadOnly = True
        Me.R_RESERVED_ICON.Width = 30
        '
        'R_RUN_CHECK
        '
        Me.R_RUN_CHECK.DataPropertyName = "RUN_FLAG"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.NullValue = CType(False, Object)
        Me.R_RUN_CHECK.DefaultCellStyle = DataGridViewCellStyle4
        Me.R_RUN_CHECK.FalseValue = "False"
        Me.R_RUN_CHECK.HeaderText = "実行"
        Me.R_RUN_CHECK.IndeterminateValue = Nothing
        Me.R_RUN_CHECK.Name = "R_RUN_CHECK"
        Me.R_RUN_CHECK.ReadOnly = True
        Me.R_RUN_CHECK.TrueValue = "True"
        Me.R_RUN_CHECK.Width = 40
        '
        'R_START_DATE_Y
        '
        Me.R_START_DATE_Y.DataPropertyName = "START_DATE_Y"
        Me.R_START_DATE_Y.HeaderText = "開始年"
        Me.R_START_DATE_Y.Name = "R_START_DATE_Y"
        Me.R_START_DATE_Y.ReadOnly = True
        Me.R_START_DATE_Y.Visible = False
        '
        'R_START_DATE_M
        '
        Me.R_START_DATE_M.DataPropertyName = "START_DATE_M"
        Me.R_START_DATE_M.HeaderText = "開始月"
        Me.R_START_DATE_M.Name = "R_START_DATE_M"
        Me.R_START_DATE_M.ReadOnly = True
        Me.R_START_DATE_M.Visible = False
        '
        'R_START_DATE_D
        '
        Me.R_START_DATE_D.DataPropertyName = "START_DATE_D"
        Me.R_START_DATE_D.HeaderText = "開始日"
        Me.R_START_DATE_D.Name = "R_START_DATE_D"
        Me.R_START_DATE_D.ReadOnly = True
        Me.R_START_DATE_D.Visible = False
        '
        'R_END_DATE_Y
        '
        Me.R_END_DATE_Y.DataPropertyName = "END_DATE_Y"
        Me.R_END_DATE_Y.HeaderText = "終了年"
        Me.R_END_DATE_Y.Name = "R_END_DATE_Y"
        Me.R_END_DATE_Y.ReadOnly = True
        Me.R_END_DATE_Y.Visible = False
        '
        'R_END_DATE_M
        '
        Me.R_END_DATE_M.DataPropertyName = "END_DATE_M"
        Me.R_END_DATE_M.HeaderText = "終了月"
        Me.R_END_DATE_M.Name = "R_END_DATE_M"
        Me.R_END_DATE_M.ReadOnly = True
        Me.R_END_DATE_M.Visible = False
        '
        'R_END_DATE_D
        '
        Me.R_END_DATE_D.DataPropertyName = "END_DATE_D"
        Me.R_END_DATE_D.HeaderText = "終了日"
        Me.R_END_DATE_D.Name = "R_END_DATE_D"
        Me.R_END_DATE_D.ReadOnly = True
        Me.R_END_DATE_D.Visible = False
        '
        'R_LOOP_DATE
        '
        Me.R_LOOP_DATE.DataPropertyName = "LOOP_DATE"
        Me.R_LOOP_DATE.HeaderText = "繰返し"
        Me.R_LOOP_DATE.Name = "R_LOOP_DATE"
        Me.R_LOOP_DATE.ReadOnly = True
        Me.R_LOOP_DATE.Visible = False
        '
        'R_RESERVE_DAY
        '
        Me.R_RESERVE_DAY.DataPropertyName = "YYYYMMDD"
        Me.R_RESERVE_DAY.HeaderText = "日付"
        Me.R_RESERVE_DAY.Name = "R_RESERVE_DAY"
        Me.R_RESERVE_DAY.ReadOnly = True
        Me.R_RESERVE_DAY.Width = 80
        '
        'R_START_TIME
        '
        Me.R_START_TIME.DataPropertyName = "START_TIME"
        Me.R_START_TIME.HeaderText = "開始"
        Me.R_START_TIME.Name = "R_START_TIME"
        Me.R_START_TIME.ReadOnly = True
        Me.R_START_TIME.Width = 50
        '
        'R_END_TIME
        '
        Me.R_END_TIME.DataPropertyName = "END_TIME"
        Me.R_END_TIME.HeaderText = "終了"
        Me.R_END_TIME.Name = "R_END_TIME"
        Me.R_END_TIME.ReadOnly = True
        Me.R_END_TIME.Width = 50
        '
        'R_CHANNEL_NAME
        '
        Me.R_CHANNEL_NAME.DataPropertyName = "CHANNEL_NAME"
        Me.R_CHANNEL_NAME.HeaderText = "チャンネル名"
        Me.R_CHANNEL_NAME.Name = "R_CHANNEL_NAME"
        Me.R_CHANNEL_NAME.ReadOnly = True
        Me.R_CHANNEL_NAME.Width = 80
        '
        'R_TITLE
        '
        Me.R_TITLE.DataPropertyName = "TITLE"
        Me.R_TITLE.HeaderText = "タイトル"
        Me.R_TITLE.Name = "R_TITLE"
        Me.R_TITLE.ReadOnly = True
        Me.R_TITLE.Width = 170
        '
        'R_SUB_TITLE
        '
        Me.R_SUB_TITLE.DataPropertyName = "SUB_TITLE"
        Me.R_SUB_TITLE.HeaderText = "サブタイトル"
        Me.R_SUB_TITLE.Name = "R_SUB_TITLE"
        Me.R_SUB_TITLE.ReadOnly = True
        Me.R_SUB_TITLE.Visible = False
        '
        'R_DETAIL
        '
        Me.R_DETAIL.DataPropertyName = "DETAIL"
        Me.R_DETAIL.HeaderText = "説明"
        Me.R_DETAIL.Name = "R_DETAIL"
        Me.R_DETAIL.ReadOnly = True
        Me.R_DETAIL.Width = 70
        '
        'R_FILE_NAME
        '
        Me.R_FILE_NAME.DataPropertyName = "FILE_NAME"
        Me.R_FILE_NAME.HeaderText = "ファイル名"
        Me.R_FILE_NAME.Name = "R_FILE_NAME"
        Me.R_FILE_NAME.ReadOnly = True
        Me.R_FILE_NAME.Width = 50
        '
        'R_COLOR
        '
        Me.R_COLOR.DataPropertyName = "COLOR"
        Me.R_COLOR.HeaderText = "色"
        Me.R_COLOR.Name = "R_COLOR"
        Me.R_COLOR.ReadOnly = True
        Me.R_COLOR.Visible = False
        '
        'R_TUNER
        '
        Me.R_TUNER.DataPropertyName = "TUNER"
        Me.R_TUNER.HeaderText = "ﾁｭｰﾅｰ"
        Me.R_TUNER.Name = "R_TUNER"
        Me.R_TUNER.ReadOnly = True
        Me.R_TUNER.Width = 50
        '
        'R_PRIORITY
        '
        Me.R_PRIORITY.DataPropertyName = "PRIORITY"
        Me.R_PRIORITY.HeaderText = "重要度"
        Me.R_PRIORITY.Name = "R_PRIORITY"
        Me.R_PRIORITY.ReadOnly = True
        Me.R_PRIORITY.Width = 50
        '
        'R_ENCHO_FLAG
        '
        Me.R_ENCHO_FLAG.DataPropertyName = "ENCHO_FLAG"
        Me.R_ENCHO_FLAG.HeaderText = "延長"
        Me.R_ENCHO_FLAG.Name = "R_ENCHO_FLAG"
        Me.R_ENCHO_FLAG.ReadOnly = True
        Me.R_ENCHO_FLAG.Width = 40
        '
        'R_RUN_FLAG
        '
        Me.R_RUN_FLAG.DataPropertyName = "RUN_FLAG"
        Me.R_RUN_FLAG.HeaderText = "実行"
        Me.R_RUN_FLAG.Name = "R_RUN_FLAG"
        Me.R_RUN_FLAG.ReadOnly = True
        Me.R_RUN_FLAG.Visible = False
        '
        'R_MEMO
        '
        Me.R_MEMO.DataPropertyName = "MEMO"
        Me.R_MEMO.HeaderText = "メモ"
        Me.R_MEMO.Name = "R_MEMO"
        Me.R_MEMO.ReadOnly = True
        Me.R_MEMO.Visible = False
        '
        'txt_Description
        '
        Me.txt_Description.BackColor = System.Drawing.Color.White
        Me.txt_Description.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Description.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_Description.Location = New System.Drawing.Point(0, 0)
        Me.txt_Description.Margin = New System.Windows.Forms.Padding(0)
        Me.txt_Description.Name = "txt_Description"
        Me.txt_Description.ReadOnly = True
        Me.txt_Description.Size = New System.Drawing.Size(797, 146)
        Me.txt_Description.TabIndex = 3
        Me.txt_Description.Text = ""
        '
        'cms_Program
        '
        Me.cms_Program.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cms_Program.Name = "cms_Channel"
        Me.cms_Program.Size = New System.Drawing.Size(61, 4)
        '
        'cms_Reserved
        '
        Me.cms_Reserved.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cms_Reserved.Name = "cms_Channel"
        Me.cms_Reserved.Size = New System.Drawing.Size(61, 4)
        '
        'FormSearch
        '
        Me.AcceptButton = Me.btn_Search
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(992, 673)
        Me.Controls.Add(Me.pnl_Main)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormSearch"
        Me.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.ProfessionalSystem
        Me.Text = "一覧検索"
        CType(Me.pnl_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Main.ResumeLayout(False)
        Me.spl_Main.Panel1.ResumeLayout(False)
        Me.spl_Main.Panel2.ResumeLayout(False)
        Me.spl_Main.ResumeLayout(False)
        Me.tab_Search.ResumeLayout(False)
        Me.tab_SearchMain.ResumeLayout(False)
        CType(Me.pnl_SearchBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_SearchBox.ResumeLayout(False)
        Me.pnl_SearchBox.PerformLayout()
        Me.gpb_Keyword.ResumeLayout(False)
        Me.gpb_Keyword.PerformLayout()
        Me.tab_Chase.ResumeLayout(False)
        Me.tab_Chase.PerformLayout()
        Me.tab_Favorite.ResumeLayout(False)
        Me.tab_Favorite.PerformLayout()
        Me.spl_List.Panel1.ResumeLayout(False)
        Me.spl_List.Panel2.ResumeLayout(False)
        Me.spl_List.ResumeLayout(False)
        Me.tab_Main.ResumeLayout(False)
        Me.tab_Program.ResumeLayout(False)
        CType(Me.dgr_Program, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Reserve.ResumeLayout(False)
        CType(Me.dgr_Reserved, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
