<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCalendar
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
        Me.dtp_Calendar = New System.Windows.Forms.MonthCalendar()
        Me.btn_Cancel = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btn_Ok = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.SuspendLayout()
        '
        'dtp_Calendar
        '
        Me.dtp_Calendar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dtp_Calendar.Location = New System.Drawing.Point(13, 7)
        Me.dtp_Calendar.MaxSelectionCount = 1
        Me.dtp_Calendar.Name = "dtp_Calendar"
        Me.dtp_Calendar.TabIndex = 1
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(98, 199)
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
        'btn_Ok
        '
        Me.btn_Ok.Location = New System.Drawing.Point(12, 199)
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
        'FormCalendar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(248, 236)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_Ok)
        Me.Controls.Add(Me.dtp_Calendar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormCalendar"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "日付を選択"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dtp_Calendar As System.Windows.Forms.MonthCalendar
    Friend WithEvents btn_Cancel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btn_Ok As ComponentFactory.Krypton.Toolkit.KryptonButton
End Class
