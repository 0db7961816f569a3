Imports System.Xml.Serialization

Public Class FormNotify
    Inherits System.Windows.Forms.Form

    Public cls_Config As New ClassConfig
    Dim serializer As XmlSerializer
    ''' <summary>
    ''' Balloon outline built once in Load; OnPaint fills and strokes this same path, so it must
    ''' exist before the first paint.
    ''' </summary>
    Private pa As New System.Drawing.Drawing2D.GraphicsPath

    Private Sub FormNotify_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Only direct child controls are wired, so a click on any of them closes the popup like a
        ' click on the form itself.
        For Each c As Control In Controls
            AddHandler c.Click, AddressOf Me.FormNotify_Click
        Next

        ' Pins the form to the bottom of the primary working area, 10 pixels from its right edge;
        ' e.g. an area 1040 high and a form 140 high give Top 900.
        Me.Top = Screen.PrimaryScreen.WorkingArea.Height - Height
        Me.Left = Screen.PrimaryScreen.WorkingArea.Width - Width - 10

        ' Corners use 20x20 arcs; the lower arcs sit 20 pixels higher, leaving a bottom strip that
        ' only the tail fills.
        pa.StartFigure()
        ' 左上の角
        pa.AddArc(New Rectangle(0, 0, 20, 20), 180, 90)
        ' 右上の角
        pa.AddArc(New Rectangle(Me.Width - 20, 0, 20, 20), -90, 90)
        ' 右下の角
        pa.AddArc(New Rectangle(Me.Width - 20, Me.Height - 20 - 20, 20, 20), 0, 90)
        ' ふきだしのしっぽ部分
        pa.AddLine(40, Me.Height - 20, 20, Me.Height)
        ' With Height 100 the tail runs from (40,80) to (20,100) and back up to (20,80).
        pa.AddLine(20, Me.Height, 20, Me.Height - 20)
        ' 左下の角
        pa.AddArc(New Rectangle(0, Me.Height - 20 - 20, 20, 20), 90, 90)
        pa.CloseFigure()

        ' 領域の生成
        Dim ao As Region = New Region(pa)
        ' Mono paints through the form's Region object itself, so it stays undisposed.
        Region = ao

        ' 最前面に表示
        TopMost = True

    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

        Using p As Pen = New Pen(Color.DimGray, 2.0!)
            Dim qq As System.Drawing.Drawing2D.SmoothingMode
            Using sb As SolidBrush = New SolidBrush(Me.BackColor)
                ' ポップアップ・ウィンドウのフィル描画
                e.Graphics.FillPath(sb, pa)
            End Using
            ' 描画品質を良くする
            qq = e.Graphics.SmoothingMode
            e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
            ' ポップアップ・ウィンドウのアウトライン描画
            e.Graphics.DrawPath(p, pa)
            ' Restores the earlier mode so only the outline is antialiased.
            e.Graphics.SmoothingMode = qq
        End Using

    End Sub

    Private Sub FormNotify_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        For Each c As Control In Controls
            RemoveHandler c.Click, AddressOf Me.FormNotify_Click
        Next
    End Sub

    Private Sub FormNotify_Click(sender As Object, e As System.EventArgs) Handles Me.Click
        ' Stopping the timer first keeps a pending tick from closing the form again.
        Me.Timer1.Stop()
        Me.Close()
    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Me.Timer1.Stop()
        Me.Close()
    End Sub

End Class
