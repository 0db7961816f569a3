<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormChannelEdit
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
        Me.lbl_ChannelName = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txt_ChannelName = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.lbl_Url = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txt_Url = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.btn_Cancel = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btn_Ok = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.lbl_AreaChannel = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txt_AreaChannel = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.lbl_Remocon = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txt_Remocon = New ComponentFactory.Krypton.Toolkit.KryptonMaskedTextBox()
        Me.SuspendLayout()
        '
        'lbl_ChannelName
        '
        Me.lbl_ChannelName.Location = New System.Drawing.Point(20, 49)
        Me.lbl_ChannelName.Name = "lbl_ChannelName"
        Me.lbl_ChannelName.Size = New System.Drawing.Size(95, 16)
        Me.lbl_ChannelName.TabIndex = 19
        Me.lbl_ChannelName.Text = "表示チャンネル名"
        Me.lbl_ChannelName.Values.ExtraText = ""
        Me.lbl_ChannelName.Values.Image = Nothing
        Me.lbl_ChannelName.Values.Text = "表示チャンネル名"
        '
        'txt_ChannelName
        '
        Me.txt_ChannelName.Location = New System.Drawing.Point(141, 47)
        Me.txt_ChannelName.Name = "txt_ChannelName"
        Me.txt_ChannelName.Size = New System.Drawing.Size(196, 20)
        Me.txt_ChannelName.StateNormal.Back.Color1 = System.Drawing.Color.AliceBlue
        Me.txt_ChannelName.StateNormal.Content.Color1 = System.Drawing.Color.Black
        Me.txt_ChannelName.TabIndex = 2
        '
        'lbl_Url
        '
        Me.lbl_Url.Location = New System.Drawing.Point(54, 101)
        Me.lbl_Url.Name = "lbl_Url"
        Me.lbl_Url.Size = New System.Drawing.Size(61, 16)
        Me.lbl_Url.TabIndex = 18
        Me.lbl_Url.Text = "サイトURL"
        Me.lbl_Url.Values.ExtraText = ""
        Me.lbl_Url.Values.Image = Nothing
        Me.lbl_Url.Values.Text = "サイトURL"
        '
        'txt_Url
        '
        Me.txt_Url.Location = New System.Drawing.Point(141, 99)
        Me.txt_Url.Name = "txt_Url"
        Me.txt_Url.Size = New System.Drawing.Size(196, 20)
        Me.txt_Url.TabIndex = 4
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(258, 131)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(80, 25)
        Me.btn_Cancel.TabIndex = 6
        Me.btn_Cancel.Text = "キャンセル"
        Me.btn_Cancel.Values.ExtraText = ""
        Me.btn_Cancel.Values.Image = Nothing
        Me.btn_Cancel.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_Cancel.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_Cancel.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_Cancel.Values.Text = "キャンセル"
        '
        'btn_Ok
        '
        Me.btn_Ok.Location = New System.Drawing.Point(174, 131)
        Me.btn_Ok.Name = "btn_Ok"
        Me.btn_Ok.Size = New System.Drawing.Size(80, 25)
        Me.btn_Ok.TabIndex = 5
        Me.btn_Ok.Text = "OK"
        Me.btn_Ok.Values.ExtraText = ""
        Me.btn_Ok.Values.Image = Nothing
        Me.btn_Ok.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_Ok.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_Ok.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_Ok.Values.Text = "OK"
        '
        'lbl_AreaChannel
        '
        Me.lbl_AreaChannel.Location = New System.Drawing.Point(7, 23)
        Me.lbl_AreaChannel.Name = "lbl_AreaChannel"
        Me.lbl_AreaChannel.Size = New System.Drawing.Size(108, 16)
        Me.lbl_AreaChannel.TabIndex = 21
        Me.lbl_AreaChannel.Text = "地域チャンネル番号"
        Me.lbl_AreaChannel.Values.ExtraText = ""
        Me.lbl_AreaChannel.Values.Image = Nothing
        Me.lbl_AreaChannel.Values.Text = "地域チャンネル番号"
        '
        'txt_AreaChannel
        '
        Me.txt_AreaChannel.Location = New System.Drawing.Point(141, 21)
        Me.txt_AreaChannel.Name = "txt_AreaChannel"
        Me.txt_AreaChannel.Size = New System.Drawing.Size(48, 20)
        Me.txt_AreaChannel.StateNormal.Back.Color1 = System.Drawing.Color.AliceBlue
        Me.txt_AreaChannel.StateNormal.Content.Color1 = System.Drawing.Color.Black
        Me.txt_AreaChannel.TabIndex = 1
        '
        'lbl_Remocon
        '
        Me.lbl_Remocon.Location = New System.Drawing.Point(45, 75)
        Me.lbl_Remocon.Name = "lbl_Remocon"
        Me.lbl_Remocon.Size = New System.Drawing.Size(70, 16)
        Me.lbl_Remocon.TabIndex = 23
        Me.lbl_Remocon.Text = "リモコン番号"
        Me.lbl_Remocon.Values.ExtraText = ""
        Me.lbl_Remocon.Values.Image = Nothing
        Me.lbl_Remocon.Values.Text = "リモコン番号"
        '
        'txt_Remocon
        '
        Me.txt_Remocon.Culture = New System.Globalization.CultureInfo("ja-JP")
        Me.txt_Remocon.Location = New System.Drawing.Point(141, 73)
        Me.txt_Remocon.Mask = "000"
        Me.txt_Remocon.Name = "txt_Remocon"
        Me.txt_Remocon.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.txt_Remocon.Size = New System.Drawing.Size(38, 20)
        Me.txt_Remocon.TabIndex = 3
        Me.txt_Remocon.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'FormChannelEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(352, 171)
        Me.Controls.Add(Me.txt_Remocon)
        Me.Controls.Add(Me.lbl_Remocon)
        Me.Controls.Add(Me.lbl_AreaChannel)
        Me.Controls.Add(Me.txt_AreaChannel)
        Me.Controls.Add(Me.lbl_ChannelName)
        Me.Controls.Add(Me.txt_ChannelName)
        Me.Controls.Add(Me.lbl_Url)
        Me.Controls.Add(Me.txt_Url)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_Ok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormChannelEdit"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "チャンネル情報変更"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_ChannelName As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txt_ChannelName As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents lbl_Url As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txt_Url As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents btn_Cancel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btn_Ok As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents lbl_AreaChannel As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txt_AreaChannel As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents lbl_Remocon As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txt_Remocon As ComponentFactory.Krypton.Toolkit.KryptonMaskedTextBox
End Class
