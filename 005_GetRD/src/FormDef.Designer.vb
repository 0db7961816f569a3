<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDef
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
        Me.cmb_RD = New System.Windows.Forms.ComboBox()
        Me.lbl_Def1 = New System.Windows.Forms.Label()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.lbl_Def2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmb_RD
        '
        Me.cmb_RD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_RD.DropDownWidth = 400
        Me.cmb_RD.FormattingEnabled = True
        Me.cmb_RD.Location = New System.Drawing.Point(22, 33)
        Me.cmb_RD.Name = "cmb_RD"
        Me.cmb_RD.Size = New System.Drawing.Size(239, 20)
        Me.cmb_RD.TabIndex = 0
        '
        'lbl_Def1
        '
        Me.lbl_Def1.AutoSize = True
        Me.lbl_Def1.Location = New System.Drawing.Point(20, 11)
        Me.lbl_Def1.Name = "lbl_Def1"
        Me.lbl_Def1.Size = New System.Drawing.Size(159, 12)
        Me.lbl_Def1.TabIndex = 1
        Me.lbl_Def1.Text = "コピーする定義を選択してください"
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(112, 136)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 1
        Me.btn_OK.Text = "コピー"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(196, 136)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 2
        Me.btn_Cancel.Text = "キャンセル"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'lbl_Def2
        '
        Me.lbl_Def2.Location = New System.Drawing.Point(20, 62)
        Me.lbl_Def2.Name = "lbl_Def2"
        Me.lbl_Def2.Size = New System.Drawing.Size(241, 64)
        Me.lbl_Def2.TabIndex = 23
        Me.lbl_Def2.Text = "一覧に自分の機種が無い場合はまだ対応" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(ま" & _
            "たは確認)が済んでない機種です。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "同じ世代のを選べば動く可能性は" & _
            "あります。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "動かない場合は対応を待つか自力で定義ファイルを作成し" & _
            "てください。"
        '
        'FormDef
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(292, 171)
        Me.Controls.Add(Me.lbl_Def2)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.lbl_Def1)
        Me.Controls.Add(Me.cmb_RD)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormDef"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "定義をコピーします"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmb_RD As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Def1 As System.Windows.Forms.Label
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_Def2 As System.Windows.Forms.Label
End Class
