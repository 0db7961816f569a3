<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormChase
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
        Me.lbl_CharseTitle = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.txt_Title = New ComponentFactory.Krypton.Toolkit.KryptonTextBox
        Me.btn_Ok = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.btn_Cancel = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.lbl_Title = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.txt_Channel = New ComponentFactory.Krypton.Toolkit.KryptonTextBox
        Me.lbl_Channel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.lbl_Channel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.SuspendLayout()
        '
        'lbl_CharseTitle
        '
        Me.lbl_CharseTitle.Location = New System.Drawing.Point(12, 8)
        Me.lbl_CharseTitle.Name = "lbl_CharseTitle"
        Me.lbl_CharseTitle.Size = New System.Drawing.Size(202, 29)
        Me.lbl_CharseTitle.TabIndex = 8
        Me.lbl_CharseTitle.Text = "以下の情報で番組追跡に追加します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "よろしいですか？"
        Me.lbl_CharseTitle.Values.ExtraText = ""
        Me.lbl_CharseTitle.Values.Image = Nothing
        Me.lbl_CharseTitle.Values.Text = "以下の情報で番組追跡に追加します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "よろしいですか？"
        '
        'txt_Title
        '
        Me.txt_Title.Location = New System.Drawing.Point(15, 110)
        Me.txt_Title.Name = "txt_Title"
        Me.txt_Title.Size = New System.Drawing.Size(261, 20)
        Me.txt_Title.TabIndex = 1
        '
        'btn_Ok
        '
        Me.btn_Ok.Location = New System.Drawing.Point(111, 137)
        Me.btn_Ok.Name = "btn_Ok"
        Me.btn_Ok.Size = New System.Drawing.Size(80, 25)
        Me.btn_Ok.TabIndex = 2
        Me.btn_Ok.Text = "OK"
        Me.btn_Ok.Values.ExtraText = ""
        Me.btn_Ok.Values.Image = Nothing
        Me.btn_Ok.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_Ok.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_Ok.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_Ok.Values.Text = "OK"
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(195, 137)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(80, 25)
        Me.btn_Cancel.TabIndex = 3
        Me.btn_Cancel.Text = "キャンセル"
        Me.btn_Cancel.Values.ExtraText = ""
        Me.btn_Cancel.Values.Image = Nothing
        Me.btn_Cancel.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btn_Cancel.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btn_Cancel.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btn_Cancel.Values.Text = "キャンセル"
        '
        'lbl_Title
        '
        Me.lbl_Title.Location = New System.Drawing.Point(13, 90)
        Me.lbl_Title.Name = "lbl_Title"
        Me.lbl_Title.Size = New System.Drawing.Size(47, 16)
        Me.lbl_Title.TabIndex = 9
        Me.lbl_Title.Text = "タイトル"
        Me.lbl_Title.Values.ExtraText = ""
        Me.lbl_Title.Values.Image = Nothing
        Me.lbl_Title.Values.Text = "タイトル"
        '
        'txt_Channel
        '
        Me.txt_Channel.Location = New System.Drawing.Point(16, 65)
        Me.txt_Channel.Name = "txt_Channel"
        Me.txt_Channel.ReadOnly = True
        Me.txt_Channel.Size = New System.Drawing.Size(155, 20)
        Me.txt_Channel.StateNormal.Back.Color1 = System.Drawing.Color.AliceBlue
        Me.txt_Channel.StateNormal.Content.Color1 = System.Drawing.Color.Black
        Me.txt_Channel.TabIndex = 4
        '
        'lbl_Channel1
        '
        Me.lbl_Channel1.Location = New System.Drawing.Point(14, 45)
        Me.lbl_Channel1.Name = "lbl_Channel1"
        Me.lbl_Channel1.Size = New System.Drawing.Size(58, 16)
        Me.lbl_Channel1.TabIndex = 11
        Me.lbl_Channel1.Text = "チャンネル"
        Me.lbl_Channel1.Values.ExtraText = ""
        Me.lbl_Channel1.Values.Image = Nothing
        Me.lbl_Channel1.Values.Text = "チャンネル"
        '
        'lbl_Channel2
        '
        Me.lbl_Channel2.Location = New System.Drawing.Point(176, 68)
        Me.lbl_Channel2.Name = "lbl_Channel2"
        Me.lbl_Channel2.Size = New System.Drawing.Size(68, 16)
        Me.lbl_Channel2.TabIndex = 12
        Me.lbl_Channel2.Text = "(編集不可)"
        Me.lbl_Channel2.Values.ExtraText = ""
        Me.lbl_Channel2.Values.Image = Nothing
        Me.lbl_Channel2.Values.Text = "(編集不可)"
        '
        'FormChase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(294, 173)
        Me.Controls.Add(Me.lbl_Channel2)
        Me.Controls.Add(Me.lbl_Channel1)
        Me.Controls.Add(Me.txt_Channel)
        Me.Controls.Add(Me.lbl_Title)
        Me.Controls.Add(Me.lbl_CharseTitle)
        Me.Controls.Add(Me.txt_Title)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_Ok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormChase"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "番組追跡登録"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_CharseTitle As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txt_Title As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents btn_Ok As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btn_Cancel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents lbl_Title As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txt_Channel As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents lbl_Channel1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbl_Channel2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
End Class
