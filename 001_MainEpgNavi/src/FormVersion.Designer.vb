<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormVersion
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormVersion))
        Me.pb_Title = New System.Windows.Forms.PictureBox()
        Me.pb_Icon = New System.Windows.Forms.PictureBox()
        Me.lbl_Version = New System.Windows.Forms.Label()
        Me.lbl_Detail = New System.Windows.Forms.Label()
        CType(Me.pb_Title, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pb_Title
        '
        Me.pb_Title.Image = My.Resources.Resources.Title
        Me.pb_Title.InitialImage = My.Resources.Resources.Title
        Me.pb_Title.Location = New System.Drawing.Point(87, 12)
        Me.pb_Title.Margin = New System.Windows.Forms.Padding(0)
        Me.pb_Title.Name = "pb_Title"
        Me.pb_Title.Size = New System.Drawing.Size(110, 26)
        Me.pb_Title.TabIndex = 2
        Me.pb_Title.TabStop = False
        '
        'pb_Icon
        '
        Me.pb_Icon.Image = My.Resources.Resources.EpgNavi64
        Me.pb_Icon.Location = New System.Drawing.Point(12, 12)
        Me.pb_Icon.Name = "pb_Icon"
        Me.pb_Icon.Size = New System.Drawing.Size(64, 64)
        Me.pb_Icon.TabIndex = 3
        Me.pb_Icon.TabStop = False
        '
        'lbl_Version
        '
        Me.lbl_Version.AutoSize = True
        Me.lbl_Version.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_Version.Location = New System.Drawing.Point(123, 47)
        Me.lbl_Version.Name = "lbl_Version"
        Me.lbl_Version.Size = New System.Drawing.Size(33, 16)
        Me.lbl_Version.TabIndex = 4
        Me.lbl_Version.Text = "ver."
        '
        'lbl_Detail
        '
        Me.lbl_Detail.BackColor = System.Drawing.Color.White
        Me.lbl_Detail.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_Detail.Location = New System.Drawing.Point(25, 96)
        Me.lbl_Detail.Name = "lbl_Detail"
        Me.lbl_Detail.Size = New System.Drawing.Size(347, 148)
        Me.lbl_Detail.TabIndex = 5
        Me.lbl_Detail.Text = "Epg Navi" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Electric Program Guide Navigator" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Copyright (C) 2008 Drarodex." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Lisence：Fr" & _
            "eeware" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Special Thanks!" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "solnerel-s And ""#EpgNavi"" IRC Channel Users!"
        '
        'FormVersion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(394, 273)
        Me.Controls.Add(Me.lbl_Detail)
        Me.Controls.Add(Me.lbl_Version)
        Me.Controls.Add(Me.pb_Icon)
        Me.Controls.Add(Me.pb_Title)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormVersion"
        Me.Text = "EpgNavi バージョン情報"
        CType(Me.pb_Title, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pb_Title As System.Windows.Forms.PictureBox
    Friend WithEvents pb_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_Version As System.Windows.Forms.Label
    Friend WithEvents lbl_Detail As System.Windows.Forms.Label
End Class
