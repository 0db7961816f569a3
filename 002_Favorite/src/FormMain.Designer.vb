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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.txt_ChannelCode = New System.Windows.Forms.TextBox
        Me.txt_ChannelName = New System.Windows.Forms.TextBox
        Me.rbo_Date = New System.Windows.Forms.RadioButton
        Me.rbo_Week = New System.Windows.Forms.RadioButton
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.btn_Save = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.lbl_Version = New System.Windows.Forms.Label
        Me.txt_Title = New System.Windows.Forms.TextBox
        Me.lbl_ChannelName = New System.Windows.Forms.Label
        Me.lbl_Title = New System.Windows.Forms.Label
        Me.chk_Week1 = New System.Windows.Forms.CheckBox
        Me.chk_Week2 = New System.Windows.Forms.CheckBox
        Me.chk_Week3 = New System.Windows.Forms.CheckBox
        Me.chk_Week4 = New System.Windows.Forms.CheckBox
        Me.chk_Week5 = New System.Windows.Forms.CheckBox
        Me.chk_Week6 = New System.Windows.Forms.CheckBox
        Me.chk_Week7 = New System.Windows.Forms.CheckBox
        Me.dtp_Date = New System.Windows.Forms.DateTimePicker
        Me.txt_Memo = New System.Windows.Forms.TextBox
        Me.cmb_Priority = New System.Windows.Forms.ComboBox
        Me.lbl_Priority = New System.Windows.Forms.Label
        Me.lbl_Color = New System.Windows.Forms.Label
        Me.lbl_Memo = New System.Windows.Forms.Label
        Me.pnl_Color = New System.Windows.Forms.Panel
        Me.btn_Color = New System.Windows.Forms.Button
        Me.txt_Color = New System.Windows.Forms.TextBox
        Me.btn_Clear = New System.Windows.Forms.Button
        Me.btn_Google = New System.Windows.Forms.Button
        Me.lbl_Time = New System.Windows.Forms.Label
        Me.txt_StartTime = New System.Windows.Forms.MaskedTextBox
        Me.txt_EndTime = New System.Windows.Forms.MaskedTextBox
        Me.lbl_Time2 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'txt_ChannelCode
        '
        Me.txt_ChannelCode.BackColor = System.Drawing.SystemColors.Info
        Me.txt_ChannelCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_ChannelCode.Location = New System.Drawing.Point(260, 28)
        Me.txt_ChannelCode.Name = "txt_ChannelCode"
        Me.txt_ChannelCode.ReadOnly = True
        Me.txt_ChannelCode.Size = New System.Drawing.Size(65, 19)
        Me.txt_ChannelCode.TabIndex = 31
        '
        'txt_ChannelName
        '
        Me.txt_ChannelName.BackColor = System.Drawing.SystemColors.Info
        Me.txt_ChannelName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_ChannelName.Location = New System.Drawing.Point(89, 28)
        Me.txt_ChannelName.Name = "txt_ChannelName"
        Me.txt_ChannelName.ReadOnly = True
        Me.txt_ChannelName.Size = New System.Drawing.Size(165, 19)
        Me.txt_ChannelName.TabIndex = 30
        '
        'rbo_Date
        '
        Me.rbo_Date.AutoSize = True
        Me.rbo_Date.Checked = True
        Me.rbo_Date.Location = New System.Drawing.Point(32, 59)
        Me.rbo_Date.Name = "rbo_Date"
        Me.rbo_Date.Size = New System.Drawing.Size(47, 16)
        Me.rbo_Date.TabIndex = 41
        Me.rbo_Date.TabStop = True
        Me.rbo_Date.Text = "日付"
        Me.rbo_Date.UseVisualStyleBackColor = True
        '
        'rbo_Week
        '
        Me.rbo_Week.AutoSize = True
        Me.rbo_Week.Location = New System.Drawing.Point(32, 88)
        Me.rbo_Week.Name = "rbo_Week"
        Me.rbo_Week.Size = New System.Drawing.Size(47, 16)
        Me.rbo_Week.TabIndex = 42
        Me.rbo_Week.Text = "毎週"
        Me.rbo_Week.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(296, 368)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 22
        Me.btn_Cancel.Text = "キャンセル"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(215, 368)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(75, 23)
        Me.btn_Save.TabIndex = 21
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
        Me.lbl_Version.Location = New System.Drawing.Point(324, 7)
        Me.lbl_Version.Name = "lbl_Version"
        Me.lbl_Version.Size = New System.Drawing.Size(45, 12)
        Me.lbl_Version.TabIndex = 61
        Me.lbl_Version.Text = "Ver.1.00"
        '
        'txt_Title
        '
        Me.txt_Title.Location = New System.Drawing.Point(89, 145)
        Me.txt_Title.Name = "txt_Title"
        Me.txt_Title.Size = New System.Drawing.Size(282, 19)
        Me.txt_Title.TabIndex = 14
        '
        'lbl_ChannelName
        '
        Me.lbl_ChannelName.AutoSize = True
        Me.lbl_ChannelName.Location = New System.Drawing.Point(16, 31)
        Me.lbl_ChannelName.Name = "lbl_ChannelName"
        Me.lbl_ChannelName.Size = New System.Drawing.Size(63, 12)
        Me.lbl_ChannelName.TabIndex = 64
        Me.lbl_ChannelName.Text = "チャンネル名"
        '
        'lbl_Title
        '
        Me.lbl_Title.AutoSize = True
        Me.lbl_Title.Location = New System.Drawing.Point(39, 148)
        Me.lbl_Title.Name = "lbl_Title"
        Me.lbl_Title.Size = New System.Drawing.Size(40, 12)
        Me.lbl_Title.TabIndex = 65
        Me.lbl_Title.Text = "タイトル"
        '
        'chk_Week1
        '
        Me.chk_Week1.AutoSize = True
        Me.chk_Week1.Location = New System.Drawing.Point(89, 88)
        Me.chk_Week1.Name = "chk_Week1"
        Me.chk_Week1.Size = New System.Drawing.Size(36, 16)
        Me.chk_Week1.TabIndex = 2
        Me.chk_Week1.Text = "月"
        Me.chk_Week1.UseVisualStyleBackColor = True
        '
        'chk_Week2
        '
        Me.chk_Week2.AutoSize = True
        Me.chk_Week2.Location = New System.Drawing.Point(130, 88)
        Me.chk_Week2.Name = "chk_Week2"
        Me.chk_Week2.Size = New System.Drawing.Size(36, 16)
        Me.chk_Week2.TabIndex = 3
        Me.chk_Week2.Text = "火"
        Me.chk_Week2.UseVisualStyleBackColor = True
        '
        'chk_Week3
        '
        Me.chk_Week3.AutoSize = True
        Me.chk_Week3.Location = New System.Drawing.Point(171, 88)
        Me.chk_Week3.Name = "chk_Week3"
        Me.chk_Week3.Size = New System.Drawing.Size(36, 16)
        Me.chk_Week3.TabIndex = 4
        Me.chk_Week3.Text = "水"
        Me.chk_Week3.UseVisualStyleBackColor = True
        '
        'chk_Week4
        '
        Me.chk_Week4.AutoSize = True
        Me.chk_Week4.Location = New System.Drawing.Point(212, 88)
        Me.chk_Week4.Name = "chk_Week4"
        Me.chk_Week4.Size = New System.Drawing.Size(36, 16)
        Me.chk_Week4.TabIndex = 5
        Me.chk_Week4.Text = "木"
        Me.chk_Week4.UseVisualStyleBackColor = True
        '
        'chk_Week5
        '
        Me.chk_Week5.AutoSize = True
        Me.chk_Week5.Location = New System.Drawing.Point(253, 88)
        Me.chk_Week5.Name = "chk_Week5"
        Me.chk_Week5.Size = New System.Drawing.Size(36, 16)
        Me.chk_Week5.TabIndex = 6
        Me.chk_Week5.Text = "金"
        Me.chk_Week5.UseVisualStyleBackColor = True
        '
        'chk_Week6
        '
        Me.chk_Week6.AutoSize = True
        Me.chk_Week6.Location = New System.Drawing.Point(294, 88)
        Me.chk_Week6.Name = "chk_Week6"
        Me.chk_Week6.Size = New System.Drawing.Size(36, 16)
        Me.chk_Week6.TabIndex = 7
        Me.chk_Week6.Text = "土"
        Me.chk_Week6.UseVisualStyleBackColor = True
        '
        'chk_Week7
        '
        Me.chk_Week7.AutoSize = True
        Me.chk_Week7.Location = New System.Drawing.Point(335, 88)
        Me.chk_Week7.Name = "chk_Week7"
        Me.chk_Week7.Size = New System.Drawing.Size(36, 16)
        Me.chk_Week7.TabIndex = 8
        Me.chk_Week7.Text = "日"
        Me.chk_Week7.UseVisualStyleBackColor = True
        '
        'dtp_Date
        '
        Me.dtp_Date.Location = New System.Drawing.Point(89, 58)
        Me.dtp_Date.Name = "dtp_Date"
        Me.dtp_Date.Size = New System.Drawing.Size(120, 19)
        Me.dtp_Date.TabIndex = 1
        '
        'txt_Memo
        '
        Me.txt_Memo.Location = New System.Drawing.Point(89, 237)
        Me.txt_Memo.Multiline = True
        Me.txt_Memo.Name = "txt_Memo"
        Me.txt_Memo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_Memo.Size = New System.Drawing.Size(282, 105)
        Me.txt_Memo.TabIndex = 18
        '
        'cmb_Priority
        '
        Me.cmb_Priority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Priority.FormattingEnabled = True
        Me.cmb_Priority.Items.AddRange(New Object() {"", "最高", "高い", "普通", "低い", "最低"})
        Me.cmb_Priority.Location = New System.Drawing.Point(89, 175)
        Me.cmb_Priority.Name = "cmb_Priority"
        Me.cmb_Priority.Size = New System.Drawing.Size(89, 20)
        Me.cmb_Priority.TabIndex = 15
        '
        'lbl_Priority
        '
        Me.lbl_Priority.AutoSize = True
        Me.lbl_Priority.Location = New System.Drawing.Point(38, 180)
        Me.lbl_Priority.Name = "lbl_Priority"
        Me.lbl_Priority.Size = New System.Drawing.Size(41, 12)
        Me.lbl_Priority.TabIndex = 76
        Me.lbl_Priority.Text = "重要度"
        '
        'lbl_Color
        '
        Me.lbl_Color.AutoSize = True
        Me.lbl_Color.Location = New System.Drawing.Point(62, 210)
        Me.lbl_Color.Name = "lbl_Color"
        Me.lbl_Color.Size = New System.Drawing.Size(17, 12)
        Me.lbl_Color.TabIndex = 77
        Me.lbl_Color.Text = "色"
        '
        'lbl_Memo
        '
        Me.lbl_Memo.AutoSize = True
        Me.lbl_Memo.Location = New System.Drawing.Point(57, 239)
        Me.lbl_Memo.Name = "lbl_Memo"
        Me.lbl_Memo.Size = New System.Drawing.Size(22, 12)
        Me.lbl_Memo.TabIndex = 78
        Me.lbl_Memo.Text = "メモ"
        '
        'pnl_Color
        '
        Me.pnl_Color.BackColor = System.Drawing.SystemColors.Window
        Me.pnl_Color.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_Color.Location = New System.Drawing.Point(89, 205)
        Me.pnl_Color.Name = "pnl_Color"
        Me.pnl_Color.Size = New System.Drawing.Size(19, 19)
        Me.pnl_Color.TabIndex = 82
        '
        'btn_Color
        '
        Me.btn_Color.Location = New System.Drawing.Point(187, 203)
        Me.btn_Color.Name = "btn_Color"
        Me.btn_Color.Size = New System.Drawing.Size(57, 23)
        Me.btn_Color.TabIndex = 17
        Me.btn_Color.Text = "参照"
        Me.btn_Color.UseVisualStyleBackColor = True
        '
        'txt_Color
        '
        Me.txt_Color.Location = New System.Drawing.Point(113, 205)
        Me.txt_Color.MaxLength = 6
        Me.txt_Color.Name = "txt_Color"
        Me.txt_Color.Size = New System.Drawing.Size(68, 19)
        Me.txt_Color.TabIndex = 16
        Me.txt_Color.Text = "FF0000"
        '
        'btn_Clear
        '
        Me.btn_Clear.Location = New System.Drawing.Point(28, 319)
        Me.btn_Clear.Name = "btn_Clear"
        Me.btn_Clear.Size = New System.Drawing.Size(57, 23)
        Me.btn_Clear.TabIndex = 19
        Me.btn_Clear.Text = "クリア"
        Me.btn_Clear.UseVisualStyleBackColor = True
        '
        'btn_Google
        '
        Me.btn_Google.Location = New System.Drawing.Point(28, 368)
        Me.btn_Google.Name = "btn_Google"
        Me.btn_Google.Size = New System.Drawing.Size(150, 23)
        Me.btn_Google.TabIndex = 20
        Me.btn_Google.Text = "選択範囲をGoogle検索"
        Me.btn_Google.UseVisualStyleBackColor = True
        '
        'lbl_Time
        '
        Me.lbl_Time.AutoSize = True
        Me.lbl_Time.Location = New System.Drawing.Point(50, 119)
        Me.lbl_Time.Name = "lbl_Time"
        Me.lbl_Time.Size = New System.Drawing.Size(29, 12)
        Me.lbl_Time.TabIndex = 85
        Me.lbl_Time.Text = "時間"
        '
        'txt_StartTime
        '
        Me.txt_StartTime.Location = New System.Drawing.Point(89, 116)
        Me.txt_StartTime.Mask = "90:00"
        Me.txt_StartTime.Name = "txt_StartTime"
        Me.txt_StartTime.Size = New System.Drawing.Size(49, 19)
        Me.txt_StartTime.TabIndex = 10
        Me.txt_StartTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_StartTime.ValidatingType = GetType(Date)
        '
        'txt_EndTime
        '
        Me.txt_EndTime.Location = New System.Drawing.Point(171, 116)
        Me.txt_EndTime.Mask = "90:00"
        Me.txt_EndTime.Name = "txt_EndTime"
        Me.txt_EndTime.Size = New System.Drawing.Size(49, 19)
        Me.txt_EndTime.TabIndex = 11
        Me.txt_EndTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_EndTime.ValidatingType = GetType(Date)
        '
        'lbl_Time2
        '
        Me.lbl_Time2.AutoSize = True
        Me.lbl_Time2.Location = New System.Drawing.Point(146, 120)
        Me.lbl_Time2.Name = "lbl_Time2"
        Me.lbl_Time2.Size = New System.Drawing.Size(17, 12)
        Me.lbl_Time2.TabIndex = 88
        Me.lbl_Time2.Text = "～"
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(392, 411)
        Me.Controls.Add(Me.lbl_Time2)
        Me.Controls.Add(Me.txt_EndTime)
        Me.Controls.Add(Me.txt_StartTime)
        Me.Controls.Add(Me.lbl_Time)
        Me.Controls.Add(Me.btn_Google)
        Me.Controls.Add(Me.btn_Clear)
        Me.Controls.Add(Me.pnl_Color)
        Me.Controls.Add(Me.btn_Color)
        Me.Controls.Add(Me.txt_Color)
        Me.Controls.Add(Me.lbl_Memo)
        Me.Controls.Add(Me.lbl_Color)
        Me.Controls.Add(Me.lbl_Priority)
        Me.Controls.Add(Me.cmb_Priority)
        Me.Controls.Add(Me.txt_Memo)
        Me.Controls.Add(Me.txt_ChannelCode)
        Me.Controls.Add(Me.dtp_Date)
        Me.Controls.Add(Me.txt_ChannelName)
        Me.Controls.Add(Me.chk_Week7)
        Me.Controls.Add(Me.chk_Week6)
        Me.Controls.Add(Me.chk_Week5)
        Me.Controls.Add(Me.chk_Week4)
        Me.Controls.Add(Me.chk_Week3)
        Me.Controls.Add(Me.chk_Week2)
        Me.Controls.Add(Me.chk_Week1)
        Me.Controls.Add(Me.lbl_Title)
        Me.Controls.Add(Me.lbl_ChannelName)
        Me.Controls.Add(Me.txt_Title)
        Me.Controls.Add(Me.lbl_Version)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.rbo_Date)
        Me.Controls.Add(Me.rbo_Week)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FormMain"
        Me.Text = "EpgNaviブックマーク"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txt_ChannelCode As System.Windows.Forms.TextBox
    Friend WithEvents rbo_Week As System.Windows.Forms.RadioButton
    Friend WithEvents rbo_Date As System.Windows.Forms.RadioButton
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lbl_Version As System.Windows.Forms.Label
    Friend WithEvents txt_ChannelName As System.Windows.Forms.TextBox
    Friend WithEvents txt_Title As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ChannelName As System.Windows.Forms.Label
    Friend WithEvents lbl_Title As System.Windows.Forms.Label
    Friend WithEvents chk_Week1 As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Week2 As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Week3 As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Week4 As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Week5 As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Week6 As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Week7 As System.Windows.Forms.CheckBox
    Friend WithEvents dtp_Date As System.Windows.Forms.DateTimePicker
    Friend WithEvents txt_Memo As System.Windows.Forms.TextBox
    Friend WithEvents cmb_Priority As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Priority As System.Windows.Forms.Label
    Friend WithEvents lbl_Color As System.Windows.Forms.Label
    Friend WithEvents lbl_Memo As System.Windows.Forms.Label
    Friend WithEvents pnl_Color As System.Windows.Forms.Panel
    Friend WithEvents btn_Color As System.Windows.Forms.Button
    Friend WithEvents txt_Color As System.Windows.Forms.TextBox
    Friend WithEvents btn_Clear As System.Windows.Forms.Button
    Friend WithEvents btn_Google As System.Windows.Forms.Button
    Friend WithEvents lbl_Time As System.Windows.Forms.Label
    Friend WithEvents txt_StartTime As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txt_EndTime As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbl_Time2 As System.Windows.Forms.Label
End Class
