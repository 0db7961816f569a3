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
        Me.txt_IP = New System.Windows.Forms.TextBox()
        Me.nud_Port = New System.Windows.Forms.NumericUpDown()
        Me.txt_ID = New System.Windows.Forms.TextBox()
        Me.txt_Pass = New System.Windows.Forms.TextBox()
        Me.lbl_IP = New System.Windows.Forms.Label()
        Me.lbl_ID = New System.Windows.Forms.Label()
        Me.lbl_Pass = New System.Windows.Forms.Label()
        Me.lbl_Port = New System.Windows.Forms.Label()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.lbl_Version = New System.Windows.Forms.Label()
        CType(Me.nud_Port, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txt_IP
        '
        Me.txt_IP.Location = New System.Drawing.Point(108, 17)
        Me.txt_IP.Name = "txt_IP"
        Me.txt_IP.Size = New System.Drawing.Size(152, 19)
        Me.txt_IP.TabIndex = 0
        Me.txt_IP.Text = "192.168.1.15"
        '
        'nud_Port
        '
        Me.nud_Port.Location = New System.Drawing.Point(108, 43)
        Me.nud_Port.Maximum = New Decimal(New Integer() {65000, 0, 0, 0})
        Me.nud_Port.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nud_Port.Name = "nud_Port"
        Me.nud_Port.Size = New System.Drawing.Size(64, 19)
        Me.nud_Port.TabIndex = 1
        Me.nud_Port.Value = New Decimal(New Integer() {80, 0, 0, 0})
        '
        'txt_ID
        '
        Me.txt_ID.Location = New System.Drawing.Point(108, 69)
        Me.txt_ID.Name = "txt_ID"
        Me.txt_ID.Size = New System.Drawing.Size(152, 19)
        Me.txt_ID.TabIndex = 2
        Me.txt_ID.Text = "user"
        '
        'txt_Pass
        '
        Me.txt_Pass.Location = New System.Drawing.Point(108, 95)
        Me.txt_Pass.Name = "txt_Pass"
        Me.txt_Pass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_Pass.Size = New System.Drawing.Size(152, 19)
        Me.txt_Pass.TabIndex = 3
        Me.txt_Pass.Text = "pass"
        '
        'lbl_IP
        '
        Me.lbl_IP.AutoSize = True
        Me.lbl_IP.Location = New System.Drawing.Point(12, 14)
        Me.lbl_IP.Name = "lbl_IP"
        Me.lbl_IP.Size = New System.Drawing.Size(80, 24)
        Me.lbl_IP.TabIndex = 4
        Me.lbl_IP.Text = "RDのIPアドレス" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(またはホスト名)"
        '
        'lbl_ID
        '
        Me.lbl_ID.AutoSize = True
        Me.lbl_ID.Location = New System.Drawing.Point(12, 73)
        Me.lbl_ID.Name = "lbl_ID"
        Me.lbl_ID.Size = New System.Drawing.Size(82, 12)
        Me.lbl_ID.TabIndex = 5
        Me.lbl_ID.Text = "RDのユーザーID"
        '
        'lbl_Pass
        '
        Me.lbl_Pass.AutoSize = True
        Me.lbl_Pass.Location = New System.Drawing.Point(12, 100)
        Me.lbl_Pass.Name = "lbl_Pass"
        Me.lbl_Pass.Size = New System.Drawing.Size(78, 12)
        Me.lbl_Pass.TabIndex = 6
        Me.lbl_Pass.Text = "RDのパスワード"
        '
        'lbl_Port
        '
        Me.lbl_Port.AutoSize = True
        Me.lbl_Port.Location = New System.Drawing.Point(12, 46)
        Me.lbl_Port.Name = "lbl_Port"
        Me.lbl_Port.Size = New System.Drawing.Size(83, 12)
        Me.lbl_Port.TabIndex = 7
        Me.lbl_Port.Text = "RDのポート番号"
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(108, 132)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 8
        Me.btn_OK.Text = "保存"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(189, 132)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 9
        Me.btn_Cancel.Text = "キャンセル"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'lbl_Version
        '
        Me.lbl_Version.AutoSize = True
        Me.lbl_Version.Location = New System.Drawing.Point(16, 139)
        Me.lbl_Version.Name = "lbl_Version"
        Me.lbl_Version.Size = New System.Drawing.Size(49, 12)
        Me.lbl_Version.TabIndex = 10
        Me.lbl_Version.Text = "ver.1.000"
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(276, 169)
        Me.Controls.Add(Me.lbl_Version)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.lbl_Port)
        Me.Controls.Add(Me.lbl_Pass)
        Me.Controls.Add(Me.lbl_ID)
        Me.Controls.Add(Me.lbl_IP)
        Me.Controls.Add(Me.txt_Pass)
        Me.Controls.Add(Me.txt_ID)
        Me.Controls.Add(Me.nud_Port)
        Me.Controls.Add(Me.txt_IP)
        Me.Controls.Add(Me.btn_Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FormMain"
        Me.Text = "RD_REMOCON"
        CType(Me.nud_Port, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txt_IP As System.Windows.Forms.TextBox
    Friend WithEvents nud_Port As System.Windows.Forms.NumericUpDown
    Friend WithEvents txt_ID As System.Windows.Forms.TextBox
    Friend WithEvents txt_Pass As System.Windows.Forms.TextBox
    Friend WithEvents lbl_IP As System.Windows.Forms.Label
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents lbl_Pass As System.Windows.Forms.Label
    Friend WithEvents lbl_Port As System.Windows.Forms.Label
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_Version As System.Windows.Forms.Label

End Class
