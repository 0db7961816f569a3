<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormReserveList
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormReserveList))
        Me.btn_Regist = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.FILE_NAME = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CHANNEL_FILENAME = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CHANNEL_CODE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DATA_DATE_Y = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DATA_DATE_M = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DATA_DATE_D = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RESERVED_ICON = New System.Windows.Forms.DataGridViewImageColumn
        Me.YYYYMMDD = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.START_TIME = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.END_TIME = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CHANNEL_NAME = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TITLE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ICON_NEWENDREP = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SUB_TITLE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DETAIL = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GENRE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GENRE_SUB = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ENCHO_FLAG = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ICON_OTHER = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.URL = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.IEPG_URL = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.G_CODE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MEMO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn19 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn20 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn22 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn23 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dgv_ReserveList = New System.Windows.Forms.DataGridView
        Me.clm_Check = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.clm_Channel = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm_Title = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm_Date = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm_StartTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm_EndTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm_SearchWord = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm_FileName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm_ID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm_ChannelFilename = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm_ChannelCode = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm_DataDateY = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm_DataDateM = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm_DataDateD = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm_YYYYMMDD = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm_SubTitle = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm_Detail = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm_Genre = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm_GenreSub = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm_EnchoFlag = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm_IconNewEndRep = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm_IconOther = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm_URL = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm_IepgUrl = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm_G_CODE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm_Memo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm_PostMessage = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.dgv_ReserveList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_Regist
        '
        Me.btn_Regist.Location = New System.Drawing.Point(614, 12)
        Me.btn_Regist.Name = "btn_Regist"
        Me.btn_Regist.Size = New System.Drawing.Size(80, 23)
        Me.btn_Regist.TabIndex = 1
        Me.btn_Regist.Text = "一括登録"
        Me.btn_Regist.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(700, 12)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(80, 23)
        Me.btn_Cancel.TabIndex = 2
        Me.btn_Cancel.Text = "キャンセル"
        Me.btn_Cancel.UseVisualStyleBackColor = True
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
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.RESERVED_ICON.DefaultCellStyle = DataGridViewCellStyle1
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
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "FILE_NAME"
        Me.DataGridViewTextBoxColumn1.HeaderText = "ファイル名"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Visible = False
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "ID"
        Me.DataGridViewTextBoxColumn2.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Visible = False
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "CHANNEL_FILENAME"
        Me.DataGridViewTextBoxColumn3.HeaderText = "チャンネルファイル名"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Visible = False
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "CHANNEL_CODE"
        Me.DataGridViewTextBoxColumn4.HeaderText = "チャンネルコード"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Visible = False
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "DATA_DATE_Y"
        Me.DataGridViewTextBoxColumn5.HeaderText = "年"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Visible = False
        Me.DataGridViewTextBoxColumn5.Width = 40
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "DATA_DATE_M"
        Me.DataGridViewTextBoxColumn6.HeaderText = "月"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Visible = False
        Me.DataGridViewTextBoxColumn6.Width = 30
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "DATA_DATE_D"
        Me.DataGridViewTextBoxColumn7.HeaderText = "日"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Visible = False
        Me.DataGridViewTextBoxColumn7.Width = 30
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.DataPropertyName = "RESERVED_ICON"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewImageColumn1.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewImageColumn1.HeaderText = "予"
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.ReadOnly = True
        Me.DataGridViewImageColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewImageColumn1.Width = 30
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "YYYYMMDD"
        Me.DataGridViewTextBoxColumn8.HeaderText = "年月日"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Width = 80
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.DataPropertyName = "START_TIME"
        Me.DataGridViewTextBoxColumn9.HeaderText = "開始"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Width = 50
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.DataPropertyName = "END_TIME"
        Me.DataGridViewTextBoxColumn10.HeaderText = "終了"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.Width = 50
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.DataPropertyName = "CHANNEL_NAME"
        Me.DataGridViewTextBoxColumn11.HeaderText = "チャンネル"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.Width = 80
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.DataPropertyName = "TITLE"
        Me.DataGridViewTextBoxColumn12.HeaderText = "タイトル"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        Me.DataGridViewTextBoxColumn12.Width = 170
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.DataPropertyName = "ICON_NEWENDREP"
        Me.DataGridViewTextBoxColumn13.HeaderText = "新終再"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        Me.DataGridViewTextBoxColumn13.Width = 50
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.DataPropertyName = "SUB_TITLE"
        Me.DataGridViewTextBoxColumn14.HeaderText = "サブタイトル"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        Me.DataGridViewTextBoxColumn14.Width = 80
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.DataPropertyName = "DETAIL"
        Me.DataGridViewTextBoxColumn15.HeaderText = "説明"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.ReadOnly = True
        Me.DataGridViewTextBoxColumn15.Width = 80
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.DataPropertyName = "GENRE"
        Me.DataGridViewTextBoxColumn16.HeaderText = "ジャンル"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.ReadOnly = True
        Me.DataGridViewTextBoxColumn16.Width = 60
        '
        'DataGridViewTextBoxColumn17
        '
        Me.DataGridViewTextBoxColumn17.DataPropertyName = "GENRE_SUB"
        Me.DataGridViewTextBoxColumn17.HeaderText = "ジャンル2"
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.ReadOnly = True
        Me.DataGridViewTextBoxColumn17.Visible = False
        '
        'DataGridViewTextBoxColumn18
        '
        Me.DataGridViewTextBoxColumn18.DataPropertyName = "ENCHO_FLAG"
        Me.DataGridViewTextBoxColumn18.HeaderText = "延長"
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        Me.DataGridViewTextBoxColumn18.ReadOnly = True
        Me.DataGridViewTextBoxColumn18.Width = 35
        '
        'DataGridViewTextBoxColumn19
        '
        Me.DataGridViewTextBoxColumn19.DataPropertyName = "ICON_OTHER"
        Me.DataGridViewTextBoxColumn19.HeaderText = "その他"
        Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        Me.DataGridViewTextBoxColumn19.ReadOnly = True
        Me.DataGridViewTextBoxColumn19.Visible = False
        Me.DataGridViewTextBoxColumn19.Width = 40
        '
        'DataGridViewTextBoxColumn20
        '
        Me.DataGridViewTextBoxColumn20.DataPropertyName = "URL"
        Me.DataGridViewTextBoxColumn20.HeaderText = "URL"
        Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
        Me.DataGridViewTextBoxColumn20.ReadOnly = True
        Me.DataGridViewTextBoxColumn20.Visible = False
        '
        'DataGridViewTextBoxColumn21
        '
        Me.DataGridViewTextBoxColumn21.DataPropertyName = "IEPG_URL"
        Me.DataGridViewTextBoxColumn21.HeaderText = "IEPG"
        Me.DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
        Me.DataGridViewTextBoxColumn21.ReadOnly = True
        Me.DataGridViewTextBoxColumn21.Visible = False
        '
        'DataGridViewTextBoxColumn22
        '
        Me.DataGridViewTextBoxColumn22.DataPropertyName = "G_CODE"
        Me.DataGridViewTextBoxColumn22.HeaderText = "G_CODE"
        Me.DataGridViewTextBoxColumn22.Name = "DataGridViewTextBoxColumn22"
        Me.DataGridViewTextBoxColumn22.ReadOnly = True
        Me.DataGridViewTextBoxColumn22.Visible = False
        '
        'DataGridViewTextBoxColumn23
        '
        Me.DataGridViewTextBoxColumn23.DataPropertyName = "MEMO"
        Me.DataGridViewTextBoxColumn23.HeaderText = "メモ"
        Me.DataGridViewTextBoxColumn23.Name = "DataGridViewTextBoxColumn23"
        Me.DataGridViewTextBoxColumn23.ReadOnly = True
        Me.DataGridViewTextBoxColumn23.Visible = False
        '
        'dgv_ReserveList
        '
        Me.dgv_ReserveList.AllowUserToAddRows = False
        Me.dgv_ReserveList.AllowUserToDeleteRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgv_ReserveList.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgv_ReserveList.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgv_ReserveList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_ReserveList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clm_Check, Me.clm_Channel, Me.clm_Title, Me.clm_Date, Me.clm_StartTime, Me.clm_EndTime, Me.clm_SearchWord, Me.clm_FileName, Me.clm_ID, Me.clm_ChannelFilename, Me.clm_ChannelCode, Me.clm_DataDateY, Me.clm_DataDateM, Me.clm_DataDateD, Me.clm_YYYYMMDD, Me.clm_SubTitle, Me.clm_Detail, Me.clm_Genre, Me.clm_GenreSub, Me.clm_EnchoFlag, Me.clm_IconNewEndRep, Me.clm_IconOther, Me.clm_URL, Me.clm_IepgUrl, Me.clm_G_CODE, Me.clm_Memo, Me.clm_PostMessage})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv_ReserveList.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgv_ReserveList.Location = New System.Drawing.Point(12, 41)
        Me.dgv_ReserveList.Name = "dgv_ReserveList"
        Me.dgv_ReserveList.RowHeadersVisible = False
        Me.dgv_ReserveList.RowTemplate.Height = 21
        Me.dgv_ReserveList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_ReserveList.Size = New System.Drawing.Size(768, 510)
        Me.dgv_ReserveList.TabIndex = 3
        '
        'clm_Check
        '
        Me.clm_Check.DataPropertyName = "CHECK"
        Me.clm_Check.FalseValue = "0"
        Me.clm_Check.HeaderText = ""
        Me.clm_Check.IndeterminateValue = "0"
        Me.clm_Check.Name = "clm_Check"
        Me.clm_Check.TrueValue = "1"
        Me.clm_Check.Width = 30
        '
        'clm_Channel
        '
        Me.clm_Channel.DataPropertyName = "CHANNEL_NAME"
        Me.clm_Channel.HeaderText = "チャンネル名"
        Me.clm_Channel.Name = "clm_Channel"
        Me.clm_Channel.ReadOnly = True
        '
        'clm_Title
        '
        Me.clm_Title.DataPropertyName = "TITLE"
        Me.clm_Title.HeaderText = "番組タイトル"
        Me.clm_Title.Name = "clm_Title"
        Me.clm_Title.ReadOnly = True
        Me.clm_Title.Width = 300
        '
        'clm_Date
        '
        Me.clm_Date.DataPropertyName = "DATE"
        Me.clm_Date.FillWeight = 60.0!
        Me.clm_Date.HeaderText = "日付"
        Me.clm_Date.Name = "clm_Date"
        Me.clm_Date.ReadOnly = True
        '
        'clm_StartTime
        '
        Me.clm_StartTime.DataPropertyName = "START_TIME"
        Me.clm_StartTime.HeaderText = "開始"
        Me.clm_StartTime.Name = "clm_StartTime"
        Me.clm_StartTime.ReadOnly = True
        Me.clm_StartTime.Width = 55
        '
        'clm_EndTime
        '
        Me.clm_EndTime.DataPropertyName = "END_TIME"
        Me.clm_EndTime.HeaderText = "終了"
        Me.clm_EndTime.Name = "clm_EndTime"
        Me.clm_EndTime.ReadOnly = True
        Me.clm_EndTime.Width = 55
        '
        'clm_SearchWord
        '
        Me.clm_SearchWord.DataPropertyName = "SEARCH_WORD"
        Me.clm_SearchWord.HeaderText = "追跡ワード"
        Me.clm_SearchWord.Name = "clm_SearchWord"
        '
        'clm_FileName
        '
        Me.clm_FileName.DataPropertyName = "FILE_NAME"
        Me.clm_FileName.HeaderText = "FILE_NAME"
        Me.clm_FileName.Name = "clm_FileName"
        Me.clm_FileName.Visible = False
        '
        'clm_ID
        '
        Me.clm_ID.DataPropertyName = "ID"
        Me.clm_ID.HeaderText = "ID"
        Me.clm_ID.Name = "clm_ID"
        Me.clm_ID.Visible = False
        '
        'clm_ChannelFilename
        '
        Me.clm_ChannelFilename.DataPropertyName = "CHANNEL_FILENAME"
        Me.clm_ChannelFilename.HeaderText = "CHANNEL_FILENAME"
        Me.clm_ChannelFilename.Name = "clm_ChannelFilename"
        Me.clm_ChannelFilename.Visible = False
        '
        'clm_ChannelCode
        '
        Me.clm_ChannelCode.DataPropertyName = "CHANNEL_CODE"
        Me.clm_ChannelCode.HeaderText = "CHANNEL_CODE"
        Me.clm_ChannelCode.Name = "clm_ChannelCode"
        Me.clm_ChannelCode.Visible = False
        '
        'clm_DataDateY
        '
        Me.clm_DataDateY.DataPropertyName = "DATA_DATE_Y"
        Me.clm_DataDateY.HeaderText = "DATA_DATE_Y"
        Me.clm_DataDateY.Name = "clm_DataDateY"
        Me.clm_DataDateY.Visible = False
        '
        'clm_DataDateM
        '
        Me.clm_DataDateM.DataPropertyName = "DATA_DATE_M"
        Me.clm_DataDateM.HeaderText = "DATA_DATE_M"
        Me.clm_DataDateM.Name = "clm_DataDateM"
        Me.clm_DataDateM.Visible = False
        '
        'clm_DataDateD
        '
        Me.clm_DataDateD.DataPropertyName = "DATA_DATE_D"
        Me.clm_DataDateD.HeaderText = "DATA_DATE_D"
        Me.clm_DataDateD.Name = "clm_DataDateD"
        Me.clm_DataDateD.Visible = False
        '
        'clm_YYYYMMDD
        '
        Me.clm_YYYYMMDD.DataPropertyName = "YYYYMMDD"
        Me.clm_YYYYMMDD.HeaderText = "YYYYMMDD"
        Me.clm_YYYYMMDD.Name = "clm_YYYYMMDD"
        Me.clm_YYYYMMDD.Visible = False
        '
        'clm_SubTitle
        '
        Me.clm_SubTitle.DataPropertyName = "SUB_TITLE"
        Me.clm_SubTitle.HeaderText = "SUB_TITLE"
        Me.clm_SubTitle.Name = "clm_SubTitle"
        Me.clm_SubTitle.Visible = False
        '
        'clm_Detail
        '
        Me.clm_Detail.DataPropertyName = "DETAIL"
        Me.clm_Detail.HeaderText = "DETAIL"
        Me.clm_Detail.Name = "clm_Detail"
        Me.clm_Detail.Visible = False
        '
        'clm_Genre
        '
        Me.clm_Genre.DataPropertyName = "GENRE"
        Me.clm_Genre.HeaderText = "GENRE"
        Me.clm_Genre.Name = "clm_Genre"
        Me.clm_Genre.Visible = False
        '
        'clm_GenreSub
        '
        Me.clm_GenreSub.DataPropertyName = "GENRE_SUB"
        Me.clm_GenreSub.HeaderText = "GENRE_SUB"
        Me.clm_GenreSub.Name = "clm_GenreSub"
        Me.clm_GenreSub.Visible = False
        '
        'clm_EnchoFlag
        '
        Me.clm_EnchoFlag.DataPropertyName = "ENCHO_FLAG"
        Me.clm_EnchoFlag.HeaderText = "ENCHO_FLAG"
        Me.clm_EnchoFlag.Name = "clm_EnchoFlag"
        Me.clm_EnchoFlag.Visible = False
        '
        'clm_IconNewEndRep
        '
        Me.clm_IconNewEndRep.DataPropertyName = "ICON_NEWENDREP"
        Me.clm_IconNewEndRep.HeaderText = "ICON_NEWENDREP"
        Me.clm_IconNewEndRep.Name = "clm_IconNewEndRep"
        Me.clm_IconNewEndRep.Visible = False
        '
        'clm_IconOther
        '
        Me.clm_IconOther.DataPropertyName = "ICON_OTHER"
        Me.clm_IconOther.HeaderText = "ICON_OTHER"
        Me.clm_IconOther.Name = "clm_IconOther"
        Me.clm_IconOther.Visible = False
        '
        'clm_URL
        '
        Me.clm_URL.DataPropertyName = "URL"
        Me.clm_URL.HeaderText = "URL"
        Me.clm_URL.Name = "clm_URL"
        Me.clm_URL.Visible = False
        '
        'clm_IepgUrl
        '
        Me.clm_IepgUrl.DataPropertyName = "IEPG_URL"
        Me.clm_IepgUrl.HeaderText = "IEPG_URL"
        Me.clm_IepgUrl.Name = "clm_IepgUrl"
        Me.clm_IepgUrl.Visible = False
        '
        'clm_G_CODE
        '
        Me.clm_G_CODE.DataPropertyName = "G_CODE"
        Me.clm_G_CODE.HeaderText = "G_CODE"
        Me.clm_G_CODE.Name = "clm_G_CODE"
        Me.clm_G_CODE.Visible = False
        '
        'clm_Memo
        '
        Me.clm_Memo.DataPropertyName = "MEMO"
        Me.clm_Memo.HeaderText = "MEMO"
        Me.clm_Memo.Name = "clm_Memo"
        Me.clm_Memo.Visible = False
        '
        'clm_PostMessage
        '
        Me.clm_PostMessage.DataPropertyName = "POST_MESSAGE"
        Me.clm_PostMessage.HeaderText = "POST_MESSAGE"
        Me.clm_PostMessage.Name = "clm_PostMessage"
        Me.clm_PostMessage.Visible = False
        '
        'FormReserveList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(792, 573)
        Me.Controls.Add(Me.dgv_ReserveList)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_Regist)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormReserveList"
        Me.Text = "予約待機リスト"
        CType(Me.dgv_ReserveList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_Regist As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents FILE_NAME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CHANNEL_FILENAME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CHANNEL_CODE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DATA_DATE_Y As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DATA_DATE_M As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DATA_DATE_D As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RESERVED_ICON As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents YYYYMMDD As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents START_TIME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents END_TIME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CHANNEL_NAME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TITLE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ICON_NEWENDREP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SUB_TITLE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DETAIL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GENRE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GENRE_SUB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ENCHO_FLAG As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ICON_OTHER As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents URL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IEPG_URL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents G_CODE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MEMO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewImageColumn1 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn19 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn20 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn21 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn22 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn23 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgv_ReserveList As System.Windows.Forms.DataGridView
    Friend WithEvents clm_Check As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents clm_Channel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_Title As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_Date As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_StartTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_EndTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_SearchWord As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_FileName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_ChannelFilename As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_ChannelCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_DataDateY As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_DataDateM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_DataDateD As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_YYYYMMDD As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_SubTitle As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_Detail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_Genre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_GenreSub As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_EnchoFlag As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_IconNewEndRep As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_IconOther As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_URL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_IepgUrl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_G_CODE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_Memo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_PostMessage As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
