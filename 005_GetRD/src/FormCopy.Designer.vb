<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCopy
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
        Me.txt_FileName = New System.Windows.Forms.TextBox()
        Me.txt_menu = New System.Windows.Forms.TextBox()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.lbl_FileName = New System.Windows.Forms.Label()
        Me.lbl_menu = New System.Windows.Forms.Label()
        Me.lbl_FileName2 = New System.Windows.Forms.Label()
        Me.lbl_Menu2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txt_FileName
        '
        Me.txt_FileName.Location = New System.Drawing.Point(93, 16)
        Me.txt_FileName.Name = "txt_FileName"
        Me.txt_FileName.Size = New System.Drawing.Size(158, 19)
        Me.txt_FileName.TabIndex = 0
        '
        'txt_menu
        '
        Me.txt_menu.Location = New System.Drawing.Point(93, 77)
        Me.txt_menu.Name = "txt_menu"
        Me.txt_menu.Size = New System.Drawing.Size(158, 19)
        Me.txt_menu.TabIndex = 1
        Me.txt_menu.Text = "RD情報を取得"
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(92, 129)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 2
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(176, 129)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 3
        Me.btn_Cancel.Text = "キャンセル"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'lbl_FileName
        '
        Me.lbl_FileName.AutoSize = True
        Me.lbl_FileName.Location = New System.Drawing.Point(12, 19)
        Me.lbl_FileName.Name = "lbl_FileName"
        Me.lbl_FileName.Size = New System.Drawing.Size(75, 12)
        Me.lbl_FileName.TabIndex = 25
        Me.lbl_FileName.Text = "定義ファイル名"
        '
        'lbl_menu
        '
        Me.lbl_menu.AutoSize = True
        Me.lbl_menu.Location = New System.Drawing.Point(12, 80)
        Me.lbl_menu.Name = "lbl_menu"
        Me.lbl_menu.Size = New System.Drawing.Size(76, 12)
        Me.lbl_menu.TabIndex = 26
        Me.lbl_menu.Text = "メニュー表示名"
        '
        'lbl_FileName2
        '
        Me.lbl_FileName2.AutoSize = True
        Me.lbl_FileName2.Location = New System.Drawing.Point(65, 43)
        Me.lbl_FileName2.Name = "lbl_FileName2"
        Me.lbl_FileName2.Size = New System.Drawing.Size(185, 24)
        Me.lbl_FileName2.TabIndex = 27
        Me.lbl_FileName2.Text = "英数字のみ(.\/*?""<>|は使えません" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "RD-X8など機種名を含めると良いです"
        '
        'lbl_Menu2
        '
        Me.lbl_Menu2.AutoSize = True
        Me.lbl_Menu2.Location = New System.Drawing.Point(65, 105)
        Me.lbl_Menu2.Name = "lbl_Menu2"
        Me.lbl_Menu2.Size = New System.Drawing.Size(157, 12)
        Me.lbl_Menu2.TabIndex = 28
        Me.lbl_Menu2.Text = "メニューに表示される文字列です"
        '
        'FormCopy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(274, 173)
        Me.Controls.Add(Me.lbl_Menu2)
        Me.Controls.Add(Me.lbl_FileName2)
        Me.Controls.Add(Me.lbl_menu)
        Me.Controls.Add(Me.lbl_FileName)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.txt_menu)
        Me.Controls.Add(Me.txt_FileName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormCopy"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "RDを増やす(設定のコピー)"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txt_FileName As System.Windows.Forms.TextBox
    Friend WithEvents txt_menu As System.Windows.Forms.TextBox
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_FileName As System.Windows.Forms.Label
    Friend WithEvents lbl_menu As System.Windows.Forms.Label
    Friend WithEvents lbl_FileName2 As System.Windows.Forms.Label
    Friend WithEvents lbl_Menu2 As System.Windows.Forms.Label
End Class
