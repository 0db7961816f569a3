<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormTimeChange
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
        Me.dgv_TimeTable = New System.Windows.Forms.DataGridView
        Me.clm_StartTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm_EndTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clm_Title = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btn_OK = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.chk_Title = New System.Windows.Forms.CheckBox
        CType(Me.dgv_TimeTable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgv_TimeTable
        '
        Me.dgv_TimeTable.AllowUserToAddRows = False
        Me.dgv_TimeTable.AllowUserToDeleteRows = False
        Me.dgv_TimeTable.AllowUserToResizeRows = False
        Me.dgv_TimeTable.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgv_TimeTable.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clm_StartTime, Me.clm_EndTime, Me.clm_Title})
        Me.dgv_TimeTable.Location = New System.Drawing.Point(12, 12)
        Me.dgv_TimeTable.MultiSelect = False
        Me.dgv_TimeTable.Name = "dgv_TimeTable"
        Me.dgv_TimeTable.ReadOnly = True
        Me.dgv_TimeTable.RowHeadersVisible = False
        Me.dgv_TimeTable.RowTemplate.Height = 21
        Me.dgv_TimeTable.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgv_TimeTable.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_TimeTable.Size = New System.Drawing.Size(322, 173)
        Me.dgv_TimeTable.TabIndex = 0
        '
        'clm_StartTime
        '
        Me.clm_StartTime.DataPropertyName = "START_TIME"
        Me.clm_StartTime.FillWeight = 40.0!
        Me.clm_StartTime.HeaderText = "開始"
        Me.clm_StartTime.Name = "clm_StartTime"
        Me.clm_StartTime.ReadOnly = True
        Me.clm_StartTime.Width = 40
        '
        'clm_EndTime
        '
        Me.clm_EndTime.DataPropertyName = "END_TIME"
        Me.clm_EndTime.FillWeight = 40.0!
        Me.clm_EndTime.HeaderText = "終了"
        Me.clm_EndTime.Name = "clm_EndTime"
        Me.clm_EndTime.ReadOnly = True
        Me.clm_EndTime.Width = 40
        '
        'clm_Title
        '
        Me.clm_Title.DataPropertyName = "TITLE"
        Me.clm_Title.FillWeight = 300.0!
        Me.clm_Title.HeaderText = "タイトル"
        Me.clm_Title.Name = "clm_Title"
        Me.clm_Title.ReadOnly = True
        Me.clm_Title.Width = 300
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(177, 191)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 1
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(258, 191)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 2
        Me.btn_Cancel.Text = "キャンセル"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'chk_Title
        '
        Me.chk_Title.AutoSize = True
        Me.chk_Title.Location = New System.Drawing.Point(13, 195)
        Me.chk_Title.Name = "chk_Title"
        Me.chk_Title.Size = New System.Drawing.Size(92, 16)
        Me.chk_Title.TabIndex = 3
        Me.chk_Title.Text = "タイトルも更新"
        Me.chk_Title.UseVisualStyleBackColor = True
        '
        'FormTimeChange
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(346, 226)
        Me.Controls.Add(Me.chk_Title)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.dgv_TimeTable)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormTimeChange"
        Me.Text = "時間変更候補"
        CType(Me.dgv_TimeTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgv_TimeTable As System.Windows.Forms.DataGridView
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents clm_StartTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_EndTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_Title As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chk_Title As System.Windows.Forms.CheckBox

End Class
