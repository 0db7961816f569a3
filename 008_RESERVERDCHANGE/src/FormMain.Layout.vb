Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    'メモ : 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.lbl_Time2 = New System.Windows.Forms.Label()
        Me.txt_EndTime = New System.Windows.Forms.MaskedTextBox()
        Me.txt_StartTime = New System.Windows.Forms.MaskedTextBox()
        Me.lbl_Time = New System.Windows.Forms.Label()
        Me.btn_Clear = New System.Windows.Forms.Button()
        Me.lbl_Detail = New System.Windows.Forms.Label()
        Me.cmb_Broadcast = New System.Windows.Forms.ComboBox()
        Me.txt_Detail = New System.Windows.Forms.TextBox()
        Me.dtp_Date = New System.Windows.Forms.DateTimePicker()
        Me.lbl_Title = New System.Windows.Forms.Label()
        Me.txt_Title = New System.Windows.Forms.TextBox()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.rbo_Date = New System.Windows.Forms.RadioButton()
        Me.rbo_Week = New System.Windows.Forms.RadioButton()
        Me.cmb_Date1 = New System.Windows.Forms.ComboBox()
        Me.lbl_Channel = New System.Windows.Forms.Label()
        Me.cmb_Setting = New System.Windows.Forms.ComboBox()
        Me.gb_ConfigSet = New System.Windows.Forms.GroupBox()
        Me.cmb_BVPerform = New System.Windows.Forms.ComboBox()
        Me.cmb_Aspect = New System.Windows.Forms.ComboBox()
        Me.cmb_BDvdAutoChapter = New System.Windows.Forms.ComboBox()
        Me.cmb_BAutoChapter = New System.Windows.Forms.ComboBox()
        Me.cmb_BAudioAutoChapter = New System.Windows.Forms.ComboBox()
        Me.cmb_Dvdr = New System.Windows.Forms.ComboBox()
        Me.cmb_Auto_delete = New System.Windows.Forms.ComboBox()
        Me.cmb_Vbitrate = New System.Windows.Forms.ComboBox()
        Me.cmb_Folder = New System.Windows.Forms.ComboBox()
        Me.cmb_Amode = New System.Windows.Forms.ComboBox()
        Me.cmb_Rec_priority = New System.Windows.Forms.ComboBox()
        Me.cmb_Vrate = New System.Windows.Forms.ComboBox()
        Me.cmb_Disc = New System.Windows.Forms.ComboBox()
        Me.cmb_Genre = New System.Windows.Forms.ComboBox()
        Me.cmb_CM_Chapter = New System.Windows.Forms.ComboBox()
        Me.cmb_MagicChapter = New System.Windows.Forms.ComboBox()
        Me.cmb_Edge_left = New System.Windows.Forms.ComboBox()
        Me.cmb_LVoice = New System.Windows.Forms.ComboBox()
        Me.lbl_BVPerform = New System.Windows.Forms.Label()
        Me.lbl_Aspect = New System.Windows.Forms.Label()
        Me.lbl_BDvdAutoChapter = New System.Windows.Forms.Label()
        Me.lbl_BAutoChapter = New System.Windows.Forms.Label()
        Me.lbl_CM_Chapter = New System.Windows.Forms.Label()
        Me.lbl_BAudioAutoChapter = New System.Windows.Forms.Label()
        Me.lbl_MagicChapter = New System.Windows.Forms.Label()
        Me.lbl_Edge_left = New System.Windows.Forms.Label()
        Me.lbl_LVoice = New System.Windows.Forms.Label()
        Me.lbl_Dvdr = New System.Windows.Forms.Label()
        Me.lbl_Auto_delete = New System.Windows.Forms.Label()
        Me.lbl_Rec_priority = New System.Windows.Forms.Label()
        Me.lbl_Disc = New System.Windows.Forms.Label()
        Me.lbl_Vrate = New System.Windows.Forms.Label()
        Me.lbl_Genre = New System.Windows.Forms.Label()
        Me.cmb_Enc_type = New System.Windows.Forms.ComboBox()
        Me.lbl_Enc_type = New System.Windows.Forms.Label()
        Me.lbl_PreTime = New System.Windows.Forms.Label()
        Me.lbl_Time3 = New System.Windows.Forms.Label()
        Me.cmb_Channel_list = New System.Windows.Forms.ComboBox()
        Me.btn_ConfigSetSave = New System.Windows.Forms.Button()
        Me.btn_ConfigSetDel = New System.Windows.Forms.Button()
        Me.btn_Config = New System.Windows.Forms.Button()
        Me.lbl_BExec = New System.Windows.Forms.Label()
        Me.chk_BExec = New System.Windows.Forms.CheckBox()
        Me.btn_Del = New System.Windows.Forms.Button()
        Me.btn_TimeChange = New System.Windows.Forms.Button()
        Me.gb_ConfigSet.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_Time2
        '
        Me.lbl_Time2.AutoSize = True
        Me.lbl_Time2.Location = New System.Drawing.Point(150, 76)
        Me.lbl_Time2.Name = "lbl_Time2"
        Me.lbl_Time2.Size = New System.Drawing.Size(17, 12)
        Me.lbl_Time2.TabIndex = 104
        Me.lbl_Time2.Text = "～"
        '
        'txt_EndTime
        '
        Me.txt_EndTime.Location = New System.Drawing.Point(175, 72)
        Me.txt_EndTime.Mask = "90:00"
        Me.txt_EndTime.Name = "txt_EndTime"
        Me.txt_EndTime.Size = New System.Drawing.Size(49, 19)
        Me.txt_EndTime.TabIndex = 8
        Me.txt_EndTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_EndTime.ValidatingType = GetType(Date)
        '
        'txt_StartTime
        '
        Me.txt_StartTime.Location = New System.Drawing.Point(93, 72)
        Me.txt_StartTime.Mask = "90:00"
        Me.txt_StartTime.Name = "txt_StartTime"
        Me.txt_StartTime.Size = New System.Drawing.Size(49, 19)
        Me.txt_StartTime.TabIndex = 7
        Me.txt_StartTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_StartTime.ValidatingType = GetType(Date)
        '
        'lbl_Time
        '
        Me.lbl_Time.AutoSize = True
        Me.lbl_Time.Location = New System.Drawing.Point(54, 75)
        Me.lbl_Time.Name = "lbl_Time"
        Me.lbl_Time.Size = New System.Drawing.Size(29, 12)
        Me.lbl_Time.TabIndex = 103
        Me.lbl_Time.Text = "時間"
        '
        'btn_Clear
        '
        Me.btn_Clear.Location = New System.Drawing.Point(370, 64)
        Me.btn_Clear.Name = "btn_Clear"
        Me.btn_Clear.Size = New System.Drawing.Size(57, 23)
        Me.btn_Clear.TabIndex = 13
        Me.btn_Clear.Text = "クリア"
        Me.btn_Clear.UseVisualStyleBackColor = True
        '
        'lbl_Detail
        '
        Me.lbl_Detail.AutoSize = True
        Me.lbl_Detail.Location = New System.Drawing.Point(371, 49)
        Me.lbl_Detail.Name = "lbl_Detail"
        Me.lbl_Detail.Size = New System.Drawing.Size(53, 12)
        Me.lbl_Detail.TabIndex = 102
        Me.lbl_Detail.Text = "番組説明"
        '
        'cmb_Broadcast
        '
        Me.cmb_Broadcast.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Broadcast.FormattingEnabled = True
        Me.cmb_Broadcast.Location = New System.Drawing.Point(214, 122)
        Me.cmb_Broadcast.Name = "cmb_Broadcast"
        Me.cmb_Broadcast.Size = New System.Drawing.Size(104, 20)
        Me.cmb_Broadcast.TabIndex = 11
        '
        'txt_Detail
        '
        Me.txt_Detail.Location = New System.Drawing.Point(430, 47)
        Me.txt_Detail.Multiline = True
        Me.txt_Detail.Name = "txt_Detail"
        Me.txt_Detail.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_Detail.Size = New System.Drawing.Size(184, 95)
        Me.txt_Detail.TabIndex = 14
        '
        'dtp_Date
        '
        Me.dtp_Date.CustomFormat = "yyyy/MM/dd(ddd)"
        Me.dtp_Date.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtp_Date.Location = New System.Drawing.Point(92, 47)
        Me.dtp_Date.Name = "dtp_Date"
        Me.dtp_Date.Size = New System.Drawing.Size(120, 19)
        Me.dtp_Date.TabIndex = 4
        '
        'lbl_Title
        '
        Me.lbl_Title.AutoSize = True
        Me.lbl_Title.Location = New System.Drawing.Point(43, 100)
        Me.lbl_Title.Name = "lbl_Title"
        Me.lbl_Title.Size = New System.Drawing.Size(40, 12)
        Me.lbl_Title.TabIndex = 101
        Me.lbl_Title.Text = "タイトル"
        '
        'txt_Title
        '
        Me.txt_Title.Location = New System.Drawing.Point(92, 97)
        Me.txt_Title.MaxLength = 96
        Me.txt_Title.Name = "txt_Title"
        Me.txt_Title.Size = New System.Drawing.Size(272, 19)
        Me.txt_Title.TabIndex = 9
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(458, 12)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(75, 23)
        Me.btn_Save.TabIndex = 0
        Me.btn_Save.Text = "変更"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(539, 12)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 1
        Me.btn_Cancel.Text = "キャンセル"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'rbo_Date
        '
        Me.rbo_Date.AutoSize = True
        Me.rbo_Date.Checked = True
        Me.rbo_Date.Location = New System.Drawing.Point(38, 48)
        Me.rbo_Date.Name = "rbo_Date"
        Me.rbo_Date.Size = New System.Drawing.Size(47, 16)
        Me.rbo_Date.TabIndex = 3
        Me.rbo_Date.TabStop = True
        Me.rbo_Date.Text = "日付"
        Me.rbo_Date.UseVisualStyleBackColor = True
        '
        'rbo_Week
        '
        Me.rbo_Week.AutoSize = True
        Me.rbo_Week.Location = New System.Drawing.Point(217, 48)
        Me.rbo_Week.Name = "rbo_Week"
        Me.rbo_Week.Size = New System.Drawing.Size(47, 16)
        Me.rbo_Week.TabIndex = 5
        Me.rbo_Week.Text = "毎週"
        Me.rbo_Week.UseVisualStyleBackColor = True
        '
        'cmb_Date1
        '
        Me.cmb_Date1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Date1.FormattingEnabled = True
        Me.cmb_Date1.Location = New System.Drawing.Point(267, 46)
        Me.cmb_Date1.Name = "cmb_Date1"
        Me.cmb_Date1.Size = New System.Drawing.Size(97, 20)
        Me.cmb_Date1.TabIndex = 6
        '
        'lbl_Channel
        '
        Me.lbl_Channel.AutoSize = True
        Me.lbl_Channel.Location = New System.Drawing.Point(158, 126)
        Me.lbl_Channel.Name = "lbl_Channel"
        Me.lbl_Channel.Size = New System.Drawing.Size(51, 12)
        Me.lbl_Channel.TabIndex = 106
        Me.lbl_Channel.Text = "チャンネル"
        '
        'cmb_Setting
        '
        Me.cmb_Setting.FormattingEnabled = True
        Me.cmb_Setting.Location = New System.Drawing.Point(92, 159)
        Me.cmb_Setting.Name = "cmb_Setting"
        Me.cmb_Setting.Size = New System.Drawing.Size(120, 20)
        Me.cmb_Setting.TabIndex = 15
        '
        'gb_ConfigSet
        '
        Me.gb_ConfigSet.Controls.Add(Me.cmb_BVPerform)
        Me.gb_ConfigSet.Controls.Add(Me.cmb_Aspect)
        Me.gb_ConfigSet.Controls.Add(Me.cmb_BDvdAutoChapter)
        Me.gb_ConfigSet.Controls.Add(Me.cmb_BAutoChapter)
        Me.gb_ConfigSet.Controls.Add(Me.cmb_BAudioAutoChapter)
        Me.gb_ConfigSet.Controls.Add(Me.cmb_Dvdr)
        Me.gb_ConfigSet.Controls.Add(Me.cmb_Auto_delete)
        Me.gb_ConfigSet.Controls.Add(Me.cmb_Vbitrate)
        Me.gb_ConfigSet.Controls.Add(Me.cmb_Folder)
        Me.gb_ConfigSet.Controls.Add(Me.cmb_Amode)
        Me.gb_ConfigSet.Controls.Add(Me.cmb_Rec_priority)
        Me.gb_ConfigSet.Controls.Add(Me.cmb_Vrate)
        Me.gb_ConfigSet.Controls.Add(Me.cmb_Disc)
        Me.gb_ConfigSet.Controls.Add(Me.cmb_Genre)
        Me.gb_ConfigSet.Controls.Add(Me.cmb_CM_Chapter)
        Me.gb_ConfigSet.Controls.Add(Me.cmb_MagicChapter)
        Me.gb_ConfigSet.Controls.Add(Me.cmb_Edge_left)
        Me.gb_ConfigSet.Controls.Add(Me.cmb_LVoice)
        Me.gb_ConfigSet.Controls.Add(Me.lbl_BVPerform)
        Me.gb_ConfigSet.Controls.Add(Me.lbl_Aspect)
        Me.gb_ConfigSet.Controls.Add(Me.lbl_BDvdAutoChapter)
        Me.gb_ConfigSet.Controls.Add(Me.lbl_BAutoChapter)
        Me.gb_ConfigSet.Controls.Add(Me.lbl_CM_Chapter)
        Me.gb_ConfigSet.Controls.Add(Me.lbl_BAudioAutoChapter)
        Me.gb_ConfigSet.Controls.Add(Me.lbl_MagicChapter)
        Me.gb_ConfigSet.Controls.Add(Me.lbl_Edge_left)
        Me.gb_ConfigSet.Controls.Add(Me.lbl_LVoice)
        Me.gb_ConfigSet.Controls.Add(Me.lbl_Dvdr)
        Me.gb_ConfigSet.Controls.Add(Me.lbl_Auto_delete)
        Me.gb_ConfigSet.Controls.Add(Me.lbl_Rec_priority)
        Me.gb_ConfigSet.Controls.Add(Me.lbl_Disc)
        Me.gb_ConfigSet.Controls.Add(Me.lbl_Vrate)
        Me.gb_ConfigSet.Controls.Add(Me.lbl_Genre)
        Me.gb_ConfigSet.Location = New System.Drawing.Point(17, 163)
        Me.gb_ConfigSet.Name = "gb_ConfigSet"
        Me.gb_ConfigSet.Size = New System.Drawing.Size(597, 204)
        Me.gb_ConfigSet.TabIndex = 20
        Me.gb_ConfigSet.TabStop = False
        Me.gb_ConfigSet.Text = "録画設定"
        '
        'cmb_BVPerform
        '
        Me.cmb_BVPerform.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_BVPerform.FormattingEnabled = True
        Me.cmb_BVPerform.Location = New System.Drawing.Point(75, 160)
        Me.cmb_BVPerform.Name = "cmb_BVPerform"
        Me.cmb_BVPerform.Size = New System.Drawing.Size(100, 20)
        Me.cmb_BVPerform.TabIndex = 37
        Me.cmb_BVPerform.Visible = False
        '
        'cmb_Aspect
        '
        Me.cmb_Aspect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Aspect.FormattingEnabled = True
        Me.cmb_Aspect.Location = New System.Drawing.Point(454, 79)
        Me.cmb_Aspect.Name = "cmb_Aspect"
        Me.cmb_Aspect.Size = New System.Drawing.Size(100, 20)
        Me.cmb_Aspect.TabIndex = 30
        Me.cmb_Aspect.Visible = False
        '
        'cmb_BDvdAutoChapter
        '
        Me.cmb_BDvdAutoChapter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_BDvdAutoChapter.FormattingEnabled = True
        Me.cmb_BDvdAutoChapter.Location = New System.Drawing.Point(454, 157)
        Me.cmb_BDvdAutoChapter.Name = "cmb_BDvdAutoChapter"
        Me.cmb_BDvdAutoChapter.Size = New System.Drawing.Size(100, 20)
        Me.cmb_BDvdAutoChapter.TabIndex = 39
        '
        'cmb_BAutoChapter
        '
        Me.cmb_BAutoChapter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_BAutoChapter.FormattingEnabled = True
        Me.cmb_BAutoChapter.Location = New System.Drawing.Point(75, 131)
        Me.cmb_BAutoChapter.Name = "cmb_BAutoChapter"
        Me.cmb_BAutoChapter.Size = New System.Drawing.Size(100, 20)
        Me.cmb_BAutoChapter.TabIndex = 34
        '
        'cmb_BAudioAutoChapter
        '
        Me.cmb_BAudioAutoChapter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_BAudioAutoChapter.FormattingEnabled = True
        Me.cmb_BAudioAutoChapter.Location = New System.Drawing.Point(264, 157)
        Me.cmb_BAudioAutoChapter.Name = "cmb_BAudioAutoChapter"
        Me.cmb_BAudioAutoChapter.Size = New System.Drawing.Size(100, 20)
        Me.cmb_BAudioAutoChapter.TabIndex = 38
        '
        'cmb_Dvdr
        '
        Me.cmb_Dvdr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Dvdr.FormattingEnabled = True
        Me.cmb_Dvdr.Location = New System.Drawing.Point(75, 105)
        Me.cmb_Dvdr.Name = "cmb_Dvdr"
        Me.cmb_Dvdr.Size = New System.Drawing.Size(100, 20)
        Me.cmb_Dvdr.TabIndex = 31
        '
        'cmb_Auto_delete
        '
        Me.cmb_Auto_delete.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Auto_delete.FormattingEnabled = True
        Me.cmb_Auto_delete.Location = New System.Drawing.Point(454, 27)
        Me.cmb_Auto_delete.Name = "cmb_Auto_delete"
        Me.cmb_Auto_delete.Size = New System.Drawing.Size(100, 20)
        Me.cmb_Auto_delete.TabIndex = 23
        '
        'cmb_Vbitrate
        '
        Me.cmb_Vbitrate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Vbitrate.FormattingEnabled = True
        Me.cmb_Vbitrate.Location = New System.Drawing.Point(181, 79)
        Me.cmb_Vbitrate.Name = "cmb_Vbitrate"
        Me.cmb_Vbitrate.Size = New System.Drawing.Size(109, 20)
        Me.cmb_Vbitrate.TabIndex = 28
        '
        'cmb_Folder
        '
        Me.cmb_Folder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Folder.FormattingEnabled = True
        Me.cmb_Folder.Location = New System.Drawing.Point(181, 53)
        Me.cmb_Folder.Name = "cmb_Folder"
        Me.cmb_Folder.Size = New System.Drawing.Size(203, 20)
        Me.cmb_Folder.TabIndex = 25
        '
        'cmb_Amode
        '
        Me.cmb_Amode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Amode.FormattingEnabled = True
        Me.cmb_Amode.Location = New System.Drawing.Point(296, 79)
        Me.cmb_Amode.Name = "cmb_Amode"
        Me.cmb_Amode.Size = New System.Drawing.Size(88, 20)
        Me.cmb_Amode.TabIndex = 29
        '
        'cmb_Rec_priority
        '
        Me.cmb_Rec_priority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Rec_priority.FormattingEnabled = True
        Me.cmb_Rec_priority.Location = New System.Drawing.Point(286, 27)
        Me.cmb_Rec_priority.Name = "cmb_Rec_priority"
        Me.cmb_Rec_priority.Size = New System.Drawing.Size(98, 20)
        Me.cmb_Rec_priority.TabIndex = 22
        '
        'cmb_Vrate
        '
        Me.cmb_Vrate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Vrate.FormattingEnabled = True
        Me.cmb_Vrate.Location = New System.Drawing.Point(75, 79)
        Me.cmb_Vrate.Name = "cmb_Vrate"
        Me.cmb_Vrate.Size = New System.Drawing.Size(100, 20)
        Me.cmb_Vrate.TabIndex = 27
        '
        'cmb_Disc
        '
        Me.cmb_Disc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Disc.FormattingEnabled = True
        Me.cmb_Disc.Location = New System.Drawing.Point(75, 53)
        Me.cmb_Disc.Name = "cmb_Disc"
        Me.cmb_Disc.Size = New System.Drawing.Size(100, 20)
        Me.cmb_Disc.TabIndex = 24
        '
        'cmb_Genre
        '
        Me.cmb_Genre.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Genre.FormattingEnabled = True
        Me.cmb_Genre.Location = New System.Drawing.Point(75, 27)
        Me.cmb_Genre.Name = "cmb_Genre"
        Me.cmb_Genre.Size = New System.Drawing.Size(154, 20)
        Me.cmb_Genre.TabIndex = 21
        '
        'cmb_CM_Chapter
        '
        Me.cmb_CM_Chapter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_CM_Chapter.FormattingEnabled = True
        Me.cmb_CM_Chapter.Location = New System.Drawing.Point(454, 131)
        Me.cmb_CM_Chapter.Name = "cmb_CM_Chapter"
        Me.cmb_CM_Chapter.Size = New System.Drawing.Size(100, 20)
        Me.cmb_CM_Chapter.TabIndex = 36
        '
        'cmb_MagicChapter
        '
        Me.cmb_MagicChapter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_MagicChapter.FormattingEnabled = True
        Me.cmb_MagicChapter.Location = New System.Drawing.Point(264, 131)
        Me.cmb_MagicChapter.Name = "cmb_MagicChapter"
        Me.cmb_MagicChapter.Size = New System.Drawing.Size(100, 20)
        Me.cmb_MagicChapter.TabIndex = 35
        '
        'cmb_Edge_left
        '
        Me.cmb_Edge_left.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Edge_left.FormattingEnabled = True
        Me.cmb_Edge_left.Location = New System.Drawing.Point(454, 105)
        Me.cmb_Edge_left.Name = "cmb_Edge_left"
        Me.cmb_Edge_left.Size = New System.Drawing.Size(100, 20)
        Me.cmb_Edge_left.TabIndex = 33
        '
        'cmb_LVoice
        '
        Me.cmb_LVoice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_LVoice.FormattingEnabled = True
        Me.cmb_LVoice.Location = New System.Drawing.Point(264, 105)
        Me.cmb_LVoice.Name = "cmb_LVoice"
        Me.cmb_LVoice.Size = New System.Drawing.Size(100, 20)
        Me.cmb_LVoice.TabIndex = 32
        '
        'lbl_BVPerform
        '
        Me.lbl_BVPerform.AutoSize = True
        Me.lbl_BVPerform.Location = New System.Drawing.Point(8, 164)
        Me.lbl_BVPerform.Name = "lbl_BVPerform"
        Me.lbl_BVPerform.Size = New System.Drawing.Size(62, 12)
        Me.lbl_BVPerform.TabIndex = 146
        Me.lbl_BVPerform.Text = "高ﾚｰﾄ節約"
        Me.lbl_BVPerform.Visible = False
        '
        'lbl_Aspect
        '
        Me.lbl_Aspect.AutoSize = True
        Me.lbl_Aspect.Location = New System.Drawing.Point(402, 79)
        Me.lbl_Aspect.Name = "lbl_Aspect"
        Me.lbl_Aspect.Size = New System.Drawing.Size(41, 24)
        Me.lbl_Aspect.TabIndex = 144
        Me.lbl_Aspect.Text = "記録時" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "画面比"
        Me.lbl_Aspect.Visible = False
        '
        'lbl_BDvdAutoChapter
        '
        Me.lbl_BDvdAutoChapter.AutoSize = True
        Me.lbl_BDvdAutoChapter.Location = New System.Drawing.Point(372, 160)
        Me.lbl_BDvdAutoChapter.Name = "lbl_BDvdAutoChapter"
        Me.lbl_BDvdAutoChapter.Size = New System.Drawing.Size(76, 24)
        Me.lbl_BDvdAutoChapter.TabIndex = 142
        Me.lbl_BDvdAutoChapter.Text = "DVD-Video時" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ﾁｬﾌﾟﾀｰ分割"
        '
        'lbl_BAutoChapter
        '
        Me.lbl_BAutoChapter.AutoSize = True
        Me.lbl_BAutoChapter.Location = New System.Drawing.Point(8, 131)
        Me.lbl_BAutoChapter.Name = "lbl_BAutoChapter"
        Me.lbl_BAutoChapter.Size = New System.Drawing.Size(66, 24)
        Me.lbl_BAutoChapter.TabIndex = 140
        Me.lbl_BAutoChapter.Text = "無音自動" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ﾁｬﾌﾟﾀｰ分割"
        '
        'lbl_CM_Chapter
        '
        Me.lbl_CM_Chapter.AutoSize = True
        Me.lbl_CM_Chapter.Location = New System.Drawing.Point(377, 131)
        Me.lbl_CM_Chapter.Name = "lbl_CM_Chapter"
        Me.lbl_CM_Chapter.Size = New System.Drawing.Size(71, 24)
        Me.lbl_CM_Chapter.TabIndex = 138
        Me.lbl_CM_Chapter.Text = "ﾏｼﾞｯｸﾁｬﾌﾟﾀｰ" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "本編"
        '
        'lbl_BAudioAutoChapter
        '
        Me.lbl_BAudioAutoChapter.AutoSize = True
        Me.lbl_BAudioAutoChapter.Location = New System.Drawing.Point(182, 160)
        Me.lbl_BAudioAutoChapter.Name = "lbl_BAudioAutoChapter"
        Me.lbl_BAudioAutoChapter.Size = New System.Drawing.Size(77, 24)
        Me.lbl_BAudioAutoChapter.TabIndex = 137
        Me.lbl_BAudioAutoChapter.Text = "音多連動自動" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ﾁｬﾌﾟﾀｰ分割"
        '
        'lbl_MagicChapter
        '
        Me.lbl_MagicChapter.AutoSize = True
        Me.lbl_MagicChapter.Location = New System.Drawing.Point(185, 131)
        Me.lbl_MagicChapter.Name = "lbl_MagicChapter"
        Me.lbl_MagicChapter.Size = New System.Drawing.Size(71, 24)
        Me.lbl_MagicChapter.TabIndex = 133
        Me.lbl_MagicChapter.Text = "ﾏｼﾞｯｸﾁｬﾌﾟﾀｰ" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ｼｰﾝ・音楽"
        '
        'lbl_Edge_left
        '
        Me.lbl_Edge_left.AutoSize = True
        Me.lbl_Edge_left.Location = New System.Drawing.Point(379, 110)
        Me.lbl_Edge_left.Name = "lbl_Edge_left"
        Me.lbl_Edge_left.Size = New System.Drawing.Size(65, 12)
        Me.lbl_Edge_left.TabIndex = 130
        Me.lbl_Edge_left.Text = "録画のりしろ"
        '
        'lbl_LVoice
        '
        Me.lbl_LVoice.AutoSize = True
        Me.lbl_LVoice.Location = New System.Drawing.Point(189, 110)
        Me.lbl_LVoice.Name = "lbl_LVoice"
        Me.lbl_LVoice.Size = New System.Drawing.Size(55, 12)
        Me.lbl_LVoice.TabIndex = 128
        Me.lbl_LVoice.Text = "ライン音声"
        '
        'lbl_Dvdr
        '
        Me.lbl_Dvdr.AutoSize = True
        Me.lbl_Dvdr.Location = New System.Drawing.Point(41, 110)
        Me.lbl_Dvdr.Name = "lbl_Dvdr"
        Me.lbl_Dvdr.Size = New System.Drawing.Size(29, 12)
        Me.lbl_Dvdr.TabIndex = 126
        Me.lbl_Dvdr.Text = "互換"
        '
        'lbl_Auto_delete
        '
        Me.lbl_Auto_delete.AutoSize = True
        Me.lbl_Auto_delete.Location = New System.Drawing.Point(413, 25)
        Me.lbl_Auto_delete.Name = "lbl_Auto_delete"
        Me.lbl_Auto_delete.Size = New System.Drawing.Size(29, 24)
        Me.lbl_Auto_delete.TabIndex = 123
        Me.lbl_Auto_delete.Text = "自動" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "削除"
        '
        'lbl_Rec_priority
        '
        Me.lbl_Rec_priority.AutoSize = True
        Me.lbl_Rec_priority.Location = New System.Drawing.Point(239, 31)
        Me.lbl_Rec_priority.Name = "lbl_Rec_priority"
        Me.lbl_Rec_priority.Size = New System.Drawing.Size(41, 12)
        Me.lbl_Rec_priority.TabIndex = 117
        Me.lbl_Rec_priority.Text = "優先度"
        '
        'lbl_Disc
        '
        Me.lbl_Disc.AutoSize = True
        Me.lbl_Disc.Location = New System.Drawing.Point(29, 58)
        Me.lbl_Disc.Name = "lbl_Disc"
        Me.lbl_Disc.Size = New System.Drawing.Size(41, 12)
        Me.lbl_Disc.TabIndex = 115
        Me.lbl_Disc.Text = "記録先"
        '
        'lbl_Vrate
        '
        Me.lbl_Vrate.AutoSize = True
        Me.lbl_Vrate.Location = New System.Drawing.Point(41, 84)
        Me.lbl_Vrate.Name = "lbl_Vrate"
        Me.lbl_Vrate.Size = New System.Drawing.Size(29, 12)
        Me.lbl_Vrate.TabIndex = 113
        Me.lbl_Vrate.Text = "品質"
        '
        'lbl_Genre
        '
        Me.lbl_Genre.AutoSize = True
        Me.lbl_Genre.Location = New System.Drawing.Point(29, 30)
        Me.lbl_Genre.Name = "lbl_Genre"
        Me.lbl_Genre.Size = New System.Drawing.Size(42, 12)
        Me.lbl_Genre.TabIndex = 111
        Me.lbl_Genre.Text = "ジャンル"
        '
        'cmb_Enc_type
        '
        Me.cmb_Enc_type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Enc_type.FormattingEnabled = True
        Me.cmb_Enc_type.Location = New System.Drawing.Point(93, 122)
        Me.cmb_Enc_type.Name = "cmb_Enc_type"
        Me.cmb_Enc_type.Size = New System.Drawing.Size(59, 20)
        Me.cmb_Enc_type.TabIndex = 10
        '
        'lbl_Enc_type
        '
        Me.lbl_Enc_type.AutoSize = True
        Me.lbl_Enc_type.Location = New System.Drawing.Point(55, 126)
        Me.lbl_Enc_type.Name = "lbl_Enc_type"
        Me.lbl_Enc_type.Size = New System.Drawing.Size(26, 12)
        Me.lbl_Enc_type.TabIndex = 110
        Me.lbl_Enc_type.Text = "W録"
        '
        'lbl_PreTime
        '
        Me.lbl_PreTime.AutoSize = True
        Me.lbl_PreTime.Location = New System.Drawing.Point(293, 75)
        Me.lbl_PreTime.Name = "lbl_PreTime"
        Me.lbl_PreTime.Size = New System.Drawing.Size(69, 12)
        Me.lbl_PreTime.TabIndex = 110
        Me.lbl_PreTime.Text = "10:00～11:00"
        '
        'lbl_Time3
        '
        Me.lbl_Time3.AutoSize = True
        Me.lbl_Time3.Location = New System.Drawing.Point(233, 75)
        Me.lbl_Time3.Name = "lbl_Time3"
        Me.lbl_Time3.Size = New System.Drawing.Size(51, 12)
        Me.lbl_Time3.TabIndex = 111
        Me.lbl_Time3.Text = "元の時間"
        '
        'cmb_Channel_list
        '
        Me.cmb_Channel_list.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Channel_list.FormattingEnabled = True
        Me.cmb_Channel_list.Location = New System.Drawing.Point(329, 122)
        Me.cmb_Channel_list.Name = "cmb_Channel_list"
        Me.cmb_Channel_list.Size = New System.Drawing.Size(93, 20)
        Me.cmb_Channel_list.TabIndex = 12
        '
        'btn_ConfigSetSave
        '
        Me.btn_ConfigSetSave.Location = New System.Drawing.Point(220, 157)
        Me.btn_ConfigSetSave.Name = "btn_ConfigSetSave"
        Me.btn_ConfigSetSave.Size = New System.Drawing.Size(72, 23)
        Me.btn_ConfigSetSave.TabIndex = 16
        Me.btn_ConfigSetSave.Text = "設定保存"
        Me.btn_ConfigSetSave.UseVisualStyleBackColor = True
        '
        'btn_ConfigSetDel
        '
        Me.btn_ConfigSetDel.Location = New System.Drawing.Point(302, 157)
        Me.btn_ConfigSetDel.Name = "btn_ConfigSetDel"
        Me.btn_ConfigSetDel.Size = New System.Drawing.Size(72, 23)
        Me.btn_ConfigSetDel.TabIndex = 17
        Me.btn_ConfigSetDel.Text = "設定削除"
        Me.btn_ConfigSetDel.UseVisualStyleBackColor = True
        '
        'btn_Config
        '
        Me.btn_Config.Location = New System.Drawing.Point(17, 369)
        Me.btn_Config.Name = "btn_Config"
        Me.btn_Config.Size = New System.Drawing.Size(115, 23)
        Me.btn_Config.TabIndex = 40
        Me.btn_Config.Text = "設定画面へ"
        Me.btn_Config.UseVisualStyleBackColor = True
        '
        'lbl_BExec
        '
        Me.lbl_BExec.AutoSize = True
        Me.lbl_BExec.Location = New System.Drawing.Point(54, 27)
        Me.lbl_BExec.Name = "lbl_BExec"
        Me.lbl_BExec.Size = New System.Drawing.Size(29, 12)
        Me.lbl_BExec.TabIndex = 112
        Me.lbl_BExec.Text = "実行"
        '
        'chk_BExec
        '
        Me.chk_BExec.AutoSize = True
        Me.chk_BExec.Checked = True
        Me.chk_BExec.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_BExec.Location = New System.Drawing.Point(93, 27)
        Me.chk_BExec.Name = "chk_BExec"
        Me.chk_BExec.Size = New System.Drawing.Size(15, 14)
        Me.chk_BExec.TabIndex = 2
        Me.chk_BExec.UseVisualStyleBackColor = True
        '
        'btn_Del
        '
        Me.btn_Del.Location = New System.Drawing.Point(377, 12)
        Me.btn_Del.Name = "btn_Del"
        Me.btn_Del.Size = New System.Drawing.Size(75, 23)
        Me.btn_Del.TabIndex = 113
        Me.btn_Del.Text = "削除"
        Me.btn_Del.UseVisualStyleBackColor = True
        '
        'btn_TimeChange
        '
        Me.btn_TimeChange.Location = New System.Drawing.Point(258, 12)
        Me.btn_TimeChange.Name = "btn_TimeChange"
        Me.btn_TimeChange.Size = New System.Drawing.Size(112, 23)
        Me.btn_TimeChange.TabIndex = 114
        Me.btn_TimeChange.Text = "時間変更候補"
        Me.btn_TimeChange.UseVisualStyleBackColor = True
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(634, 395)
        Me.Controls.Add(Me.btn_TimeChange)
        Me.Controls.Add(Me.btn_Del)
        Me.Controls.Add(Me.cmb_Channel_list)
        Me.Controls.Add(Me.cmb_Date1)
        Me.Controls.Add(Me.txt_EndTime)
        Me.Controls.Add(Me.txt_StartTime)
        Me.Controls.Add(Me.cmb_Broadcast)
        Me.Controls.Add(Me.txt_Detail)
        Me.Controls.Add(Me.dtp_Date)
        Me.Controls.Add(Me.txt_Title)
        Me.Controls.Add(Me.chk_BExec)
        Me.Controls.Add(Me.lbl_BExec)
        Me.Controls.Add(Me.btn_Config)
        Me.Controls.Add(Me.btn_ConfigSetDel)
        Me.Controls.Add(Me.btn_ConfigSetSave)
        Me.Controls.Add(Me.cmb_Setting)
        Me.Controls.Add(Me.cmb_Enc_type)
        Me.Controls.Add(Me.lbl_Time3)
        Me.Controls.Add(Me.lbl_PreTime)
        Me.Controls.Add(Me.gb_ConfigSet)
        Me.Controls.Add(Me.lbl_Channel)
        Me.Controls.Add(Me.lbl_Time2)
        Me.Controls.Add(Me.lbl_Time)
        Me.Controls.Add(Me.btn_Clear)
        Me.Controls.Add(Me.lbl_Detail)
        Me.Controls.Add(Me.lbl_Title)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.rbo_Date)
        Me.Controls.Add(Me.rbo_Week)
        Me.Controls.Add(Me.lbl_Enc_type)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FormMain"
        Me.Text = "予約変更・削除"
        Me.gb_ConfigSet.ResumeLayout(False)
        Me.gb_ConfigSet.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
