' Draws two overlays on the program grid pb_Program: a line at the current time and a translucent
' box for each recording reservation. Draw_Reserved handles the single-day view, where the columns
' are the user's channels, and Draw_Reserved_Week handles the week view, where the columns are the
' days of Current_Channel. Both decide which reservations belong in each column and pass each
' match to Draw_Reserve_Sub. Draw_Reserve_Sub turns START_TIME and END_TIME into pixel rows
' through ClassMain.time_cal and adds a clickable PictureBox. A grid day runs from 05:00 to 04:59
' the next morning, so a slot before 05:00 is checked against the day after the column's date, and
' both methods change the RowFilter of the shared dv_Reserved and dv_Program as they go.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Security.Permissions

Partial Public Class FormMain
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    '■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□
    '■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□
    '■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□

    '■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□
    '■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□
    '■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□

    Private Sub Draw_TimeLine()

        Dim Alpha As Integer = 200
        Dim Draw_Gr As Graphics
        Dim Image As Image = Nothing
        Draw_Gr = Nothing

        ' The selected tab's yyMMdd name picks the line colour, so without tab pages nothing is
        ' drawn.
        If tbp_TabPage Is Nothing Then Exit Sub

        Try

            ' The previous line and its bitmap are removed and disposed first, so repeated calls
            ' leave one line on the grid instead of a stack of images.
            If IsNothing(pb_TimeLine) = False Then
                pb_TimeLine.Controls.Clear()
                pb_Program.Controls.Remove(pb_TimeLine)
                Dim Old_Image As Image = pb_TimeLine.Image
                pb_TimeLine.Dispose()
                If Old_Image IsNot Nothing Then Old_Image.Dispose()
            End If

            ' Uses the same hour-and-minute-to-pixel mapping as the reservation boxes, so the line
            ' lines up with them. The line does not move on its own; it only moves when this
            ' method is called again.
            Dim Time_Position As Integer = ClassMain.time_cal(Now.Hour, Now.Minute, 0)

            pb_TimeLine = New PictureBox
            pb_Program.Controls.Add(pb_TimeLine)

            pb_TimeLine.BackColor = Color.Transparent
            pb_TimeLine.Location = New Point(0, Time_Position)
            pb_TimeLine.Size = New Size(pb_Program.Size.Width, 2)

            Image = New Bitmap(pb_Program.Size.Width, 2)
            Draw_Gr = Graphics.FromImage(Image)
            Draw_Gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

            If Week_Mode = True Then
                Pens = New System.Drawing.Pen(Color.FromArgb(Alpha, Color.Red), 2)
            Else

                ' Red marks the day now on air. Subtracting five hours moves the day change to
                ' 05:00: at 03:30 the formatted value is yesterday's yyMMdd, so yesterday's tab is
                ' still painted red. Any other tab gets hot pink, and red is also the colour when
                ' no tab is selected.
                If tab_Main.SelectedIndex >= 0 Then
                    '本日
                    If tbp_TabPage(tab_Main.SelectedIndex).Name = Format(Now.AddHours(-5), "yyMMdd") Then
                        Pens = New System.Drawing.Pen(Color.FromArgb(Alpha, Color.Red), 2)
                    Else
                        Pens = New System.Drawing.Pen(Color.FromArgb(Alpha, Color.HotPink), 2)
                    End If
                Else
                    Pens = New System.Drawing.Pen(Color.FromArgb(Alpha, Color.Red), 2)
                End If

            End If

            ' The rectangle is taller than the 2-pixel bitmap, so only its top edge and end pixels
            ' are drawn, which makes a horizontal line.
            Draw_Gr.DrawRectangle(Pens, 0, 0, pb_TimeLine.Width - 1, pb_Program.Size.Height - 1)

            ' Brings the line to the front so it sits above the reservation boxes that are already
            ' on pb_Program.
            pb_TimeLine.BringToFront()

            ' The Graphics is released once drawing is done. Pens is a form field and is replaced
            ' on every call.
            Draw_Gr.Dispose()
            pb_TimeLine.Image = Image

        Catch ex As Exception
            ' Errors are logged and not raised again, so the grid simply shows no time line.
            ClassMain.Write_Error("Draw_TimeLine", ex.Message)
        End Try

    End Sub

    '■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□
    '■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□
    '■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□

    Private Sub Draw_Reserved()

        Dim Filter_date As String
        ' Holds FILE_NAME & ID keys for reservations already drawn. Every later pass checks this
        ' list, so a reservation found by channel is not drawn a second time through a title
        ' match.
        Dim Filter_NextDay As New ArrayList
        Dim MyDate As Date

        Dim Sub_TF As Boolean = True

        Filter_NextDay.Clear()

        ' The first pass needs the user's channels to place columns, and every pass needs the
        ' selected tab's date.
        If IsNothing(dv_UserChannel) Then Exit Sub
        If dv_UserChannel.Count = 0 Then Exit Sub
        If IsNothing(dv_Reserved) Then Exit Sub
        If tab_Main.SelectedIndex < 0 Then Exit Sub

        Dim FL As Integer
        Dim Flag_Sun As Boolean = False
        Dim Filter_Date2 As String = ""

        Try

            ' The column index passed to Draw_Reserve_Sub is the channel's position in
            ' dv_UserChannel.
            For i = 0 To dv_UserChannel.Count - 1

                If dv_UserChannel(i).Row("CHANNEL_CODE").ToString <> "" Then

                    dv_Reserved.RowFilter = "CHANNEL_CODE = '" & dv_UserChannel(i).Row("CHANNEL_CODE").ToString & "' "
                    dv_Reserved.Sort = "START_DATE_Y,START_DATE_M,START_DATE_D,START_TIME"

                    If dv_Reserved.Count > 0 Then

                        For FL = 0 To dv_Reserved.Count - 1

                            Flag_Sun = False

                            If dv_Reserved(FL).Row("LOOP_DATE").ToString <> "" Then

                                ' START_TIME is compared as text. This orders zero-padded "HH:mm"
                                ' values as times, and Draw_Reserve_Sub parses the same layout.
                                If dv_Reserved(FL).Row("START_TIME").ToString < "05:00" Then

                                    ' A repeating slot before 05:00 is matched to the weekday text
                                    ' that disp_Week returns with argument 1, and is drawn with
                                    ' SameDay False. Later slots use argument 0.
                                    If InStr(dv_Reserved(FL).Row("LOOP_DATE").ToString, ClassMain.disp_Week(tbp_TabPage(tab_Main.SelectedIndex).Name, 1)) > 0 Then
                                        Flag_Sun = True
                                        Sub_TF = False
                                    End If

                                Else

                                    If InStr(dv_Reserved(FL).Row("LOOP_DATE").ToString, ClassMain.disp_Week(tbp_TabPage(tab_Main.SelectedIndex).Name, 0)) > 0 Then
                                        Flag_Sun = True
                                        Sub_TF = True
                                    End If

                                End If

                            Else

                                If dv_Reserved(FL).Row("START_TIME").ToString < "05:00" Then

                                    ' The tab name yyMMdd becomes "20yy/MM/dd", one day is added,
                                    ' and the result is formatted as yyyyMMdd. For example, a tab
                                    ' for day D matches a 02:30 reservation stored under D+1,
                                    ' because that slot airs in the early morning after D. The
                                    ' check assumes zero-padded month and day columns.
                                    If IsDate("20" & Mid(tbp_TabPage(tab_Main.SelectedIndex).Name, 1, 2) & "/" & Mid(tbp_TabPage(tab_Main.SelectedIndex).Name, 3, 2) & "/" & Mid(tbp_TabPage(tab_Main.SelectedIndex).Name, 5, 2)) Then

                                        Filter_Date2 = Format(CDate("20" & Mid(tbp_TabPage(tab_Main.SelectedIndex).Name, 1, 2) & "/" & Mid(tbp_TabPage(tab_Main.SelectedIndex).Name, 3, 2) & "/" & Mid(tbp_TabPage(tab_Main.SelectedIndex).Name, 5, 2)).AddDays(1), "yyyyMMdd")

                                        If dv_Reserved(FL).Row("START_DATE_Y").ToString & dv_Reserved(FL).Row("START_DATE_M").ToString & dv_Reserved(FL).Row("START_DATE_D").ToString = Filter_Date2 Then
                                            Flag_Sun = True
                                            Sub_TF = False
                                        End If

                                    End If

                                Else

                                    ' Slots from 05:00 on match when the stored year, month and
                                    ' day equal the tab's date.
                                    If dv_Reserved(FL).Row("START_DATE_Y").ToString = "20" & Mid(tbp_TabPage(tab_Main.SelectedIndex).Name, 1, 2) And _
                                       dv_Reserved(FL).Row("START_DATE_M").ToString = Mid(tbp_TabPage(tab_Main.SelectedIndex).Name, 3, 2) And _
                                       dv_Reserved(FL).Row("START_DATE_D").ToString = Mid(tbp_TabPage(tab_Main.SelectedIndex).Name, 5, 2) Then

                                        Flag_Sun = True
                                        Sub_TF = True

                                    End If
                                End If

                            End If

                            '終了日付
                            If (dv_Reserved(FL).Row("END_DATE_Y").ToString <> "") And (dv_Reserved(FL).Row("END_DATE_M").ToString <> "") And (dv_Reserved(FL).Row("END_DATE_D").ToString <> "") Then
                                ' The end date is rebuilt as yyMMdd from the last two digits of
                                ' the year and then compared as text with the tab name. A
                                ' reservation that ended before the tab's day is hidden even if
                                ' the date or weekday matched.
                                If CStr(Mid(dv_Reserved(FL).Row("END_DATE_Y").ToString, 3, 2) & dv_Reserved(FL).Row("END_DATE_M").ToString & dv_Reserved(FL).Row("END_DATE_D").ToString) < CStr(tbp_TabPage(tab_Main.SelectedIndex).Name) Then
                                    Flag_Sun = False
                                End If
                            End If

                            ' Sub_TF is only used here, and it was set in the same branch that set
                            ' Flag_Sun.
                            If Flag_Sun = True Then
                                Draw_Reserve_Sub(dv_Reserved, FL, i, Sub_TF)
                                If Filter_NextDay.IndexOf(dv_Reserved(FL).Row("FILE_NAME").ToString & dv_Reserved(FL).Row("ID").ToString) = -1 Then
                                    Filter_NextDay.Add(dv_Reserved(FL).Row("FILE_NAME").ToString & dv_Reserved(FL).Row("ID").ToString)
                                End If
                            End If

                        Next
                    End If

                End If
            Next

            ' The later passes look at reservations on channels not shown in the first pass. They
            ' place each one by matching its title against a program in dv_Program, and the column
            ' comes from that program's channel.
            Filter_date = tbp_TabPage(tab_Main.SelectedIndex).Name

            If ClassMain.Change_Date(Filter_date) = True Then

                MyDate = CDate(Filter_date)

                ' This filter has no channel condition. Reservations already drawn by channel are
                ' removed through Filter_NextDay.
                dv_Reserved.RowFilter = "START_DATE_Y = '" & Format(MyDate, "yyyy") & "' AND START_DATE_M = '" & Format(MyDate, "MM") & "' AND START_DATE_D = '" & Format(MyDate, "dd") & "' AND START_TIME >= '05:00'"
                If dv_Reserved.Count > 0 Then
                    For i = 0 To dv_Reserved.Count - 1

                        If Filter_NextDay.IndexOf(dv_Reserved(i).Row("FILE_NAME").ToString & dv_Reserved(i).Row("ID").ToString) = -1 Then

                            If IsNothing(dv_Program) = False Then
                                dv_Program.RowFilter = "START_TIME  >= '05:00'"
                                If dv_Program.Count > 0 Then
                                    For FL = 0 To dv_Program.Count - 1
                                        ' Only the first matching program places the reservation,
                                        ' because its key is recorded and the inner check then
                                        ' fails for later programs.
                                        If ClassMain.Search_match(dv_Reserved(i)("TITLE"), dv_Program(FL)("TITLE"), 50) = True Then
                                            If Filter_NextDay.IndexOf(dv_Reserved(i).Row("FILE_NAME").ToString & dv_Reserved(i).Row("ID").ToString) = -1 Then
                                                ' IndexOf gives -1 when the program's channel is not
                                                ' in ary_ChannelCode, and Draw_Reserve_Sub then
                                                ' draws nothing. The key is still recorded, so the
                                                ' reservation is not tried again.
                                                Draw_Reserve_Sub(dv_Reserved, i, ary_ChannelCode.IndexOf(dv_Program(FL)("CHANNEL_CODE")), True)
                                                Filter_NextDay.Add(dv_Reserved(i).Row("FILE_NAME").ToString & dv_Reserved(i).Row("ID").ToString)
                                            End If
                                        End If
                                    Next
                                End If
                            End If

                        End If
                    Next
                End If

                ' Covers the next calendar day before 05:00, which still belongs to this tab's
                ' grid. Unlike the first pass, this one passes SameDay as True.
                dv_Reserved.RowFilter = "START_DATE_Y = '" & Format(MyDate.AddDays(1), "yyyy") & "' AND START_DATE_M = '" & Format(MyDate.AddDays(1), "MM") & "' AND START_DATE_D = '" & Format(MyDate.AddDays(1), "dd") & "' AND START_TIME < '05:00'"
                If dv_Reserved.Count > 0 Then
                    For i = 0 To dv_Reserved.Count - 1

                        If Filter_NextDay.IndexOf(dv_Reserved(i).Row("FILE_NAME").ToString & dv_Reserved(i).Row("ID").ToString) = -1 Then

                            If IsNothing(dv_Program) = False Then
                                dv_Program.RowFilter = "START_TIME  < '05:00'"
                                If dv_Program.Count > 0 Then
                                    For FL = 0 To dv_Program.Count - 1
                                        If ClassMain.Search_match(dv_Reserved(i)("TITLE"), dv_Program(FL)("TITLE"), 50) = True Then
                                            If Filter_NextDay.IndexOf(dv_Reserved(i).Row("FILE_NAME").ToString & dv_Reserved(i).Row("ID").ToString) = -1 Then
                                                Draw_Reserve_Sub(dv_Reserved, i, ary_ChannelCode.IndexOf(dv_Program(FL)("CHANNEL_CODE")), True)
                                                Filter_NextDay.Add(dv_Reserved(i).Row("FILE_NAME").ToString & dv_Reserved(i).Row("ID").ToString)
                                            End If
                                        End If
                                    Next
                                End If
                            End If

                        End If
                    Next
                End If

            End If

            ' Repeating reservations are matched by weekday here instead of by date. Slots from
            ' 05:00 use disp_Week argument 0 and earlier ones use argument 1, as in the first
            ' pass.
            dv_Reserved.RowFilter = "LOOP_DATE <> '' AND START_TIME >= '05:00'"

            If dv_Reserved.Count > 0 Then
                For i = 0 To dv_Reserved.Count - 1
                    If Filter_NextDay.IndexOf(dv_Reserved(i).Row("FILE_NAME").ToString & dv_Reserved(i).Row("ID").ToString) = -1 Then
                        If InStr(dv_Reserved(i).Row("LOOP_DATE").ToString, ClassMain.disp_Week(tbp_TabPage(tab_Main.SelectedIndex).Name, 0)) > 0 Then
                            If IsNothing(dv_Program) = False Then

                                dv_Program.RowFilter = "START_TIME  >= '05:00'"

                                If dv_Program.Count > 0 Then

                                    For FL = 0 To dv_Program.Count - 1

                                        If ClassMain.Search_match(dv_Reserved(i)("TITLE"), dv_Program(FL)("TITLE"), 50) = True Then
                                            If Filter_NextDay.IndexOf(dv_Reserved(i).Row("FILE_NAME").ToString & dv_Reserved(i).Row("ID").ToString) = -1 Then
                                                Draw_Reserve_Sub(dv_Reserved, i, ary_ChannelCode.IndexOf(dv_Program(FL)("CHANNEL_CODE")), True)
                                                Filter_NextDay.Add(dv_Reserved(i).Row("FILE_NAME").ToString & dv_Reserved(i).Row("ID").ToString)
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    End If
                Next
            End If
            dv_Reserved.RowFilter = "LOOP_DATE <> '' AND START_TIME < '05:00'"

            If dv_Reserved.Count > 0 Then
                For i = 0 To dv_Reserved.Count - 1
                    If Filter_NextDay.IndexOf(dv_Reserved(i).Row("FILE_NAME").ToString & dv_Reserved(i).Row("ID").ToString) = -1 Then
                        If InStr(dv_Reserved(i).Row("LOOP_DATE").ToString, ClassMain.disp_Week(tbp_TabPage(tab_Main.SelectedIndex).Name, 1)) > 0 Then
                            If IsNothing(dv_Program) = False Then
                                dv_Program.RowFilter = "START_TIME < '05:00'"
                                If dv_Program.Count > 0 Then
                                    For FL = 0 To dv_Program.Count - 1
                                        If ClassMain.Search_match(dv_Reserved(i)("TITLE"), dv_Program(FL)("TITLE"), 50) = True Then
                                            If Filter_NextDay.IndexOf(dv_Reserved(i).Row("FILE_NAME").ToString & dv_Reserved(i).Row("ID").ToString) = -1 Then
                                                Draw_Reserve_Sub(dv_Reserved, i, ary_ChannelCode.IndexOf(dv_Program(FL)("CHANNEL_CODE")), True)
                                                Filter_NextDay.Add(dv_Reserved(i).Row("FILE_NAME").ToString & dv_Reserved(i).Row("ID").ToString)
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    End If
                Next
            End If
            ' Only dv_Program's filter is cleared. dv_Reserved keeps the last filter set above, so
            ' later readers must set their own.
            If IsNothing(dv_Program) = False Then
                dv_Program.RowFilter = ""
            End If
        Catch ex As Exception
            ClassMain.Write_Error("Draw_Reserved", ex.Message)
        End Try

    End Sub

    '■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□
    '■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□
    '■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□■□

    ' Week view: the columns are the broadcast days of Current_Channel, from today's (yesterday's
    ' before 05:00) as in Draw_Program.
    Private Sub Draw_Reserved_Week()

        Dim DDay As Date
        Dim Draw_Day As Date
        Dim Sub_TF As Boolean
        Dim Flag_Sun As Boolean

        If IsNothing(dv_Reserved) Then Exit Sub

        Try

            ' Only Current_Channel's reservations are used, and each one is tested against every
            ' day column in turn.
            dv_Reserved.RowFilter = "CHANNEL_CODE = '" & Current_Channel & "' "

            For FL As Integer = 0 To dv_Reserved.Count - 1
                For Day As Integer = 0 To cls_Config.cmb_GetEpgDays - 1

                    ' Between 00:00 and 04:59 the first column is yesterday. For example, at 02:00
                    ' Day 1 is today, so a one-off 01:30 reservation dated tomorrow gets Draw_Day
                    ' equal to tomorrow and is drawn in column 1.
                    If Now.Hour >= 0 And Now.Hour <= 4 Then
                        DDay = Now.Date.AddDays(Day - 1)
                    Else
                        DDay = Now.Date.AddDays(Day)
                    End If

                    ' A slot before 05:00 airs on the calendar day after its column.
                    Sub_TF = dv_Reserved(FL).Row("START_TIME").ToString >= "05:00"
                    If Sub_TF = True Then Draw_Day = DDay Else Draw_Day = DDay.AddDays(1)

                    If dv_Reserved(FL).Row("LOOP_DATE").ToString <> "" Then
                        ' This overload of disp_Week takes a DayOfWeek, and the weekday text it
                        ' returns is searched for in LOOP_DATE.
                        Flag_Sun = InStr(dv_Reserved(FL).Row("LOOP_DATE").ToString, ClassMain.disp_Week(Draw_Day.DayOfWeek)) > 0
                    Else
                        Flag_Sun = dv_Reserved(FL).Row("START_DATE_Y").ToString & dv_Reserved(FL).Row("START_DATE_M").ToString & dv_Reserved(FL).Row("START_DATE_D").ToString = Format(Draw_Day, "yyyyMMdd")
                    End If

                    ' As in Draw_Reserved, a reservation that ended before the column's day is left out.
                    If dv_Reserved(FL).Row("END_DATE_Y").ToString <> "" And dv_Reserved(FL).Row("END_DATE_M").ToString <> "" And dv_Reserved(FL).Row("END_DATE_D").ToString <> "" Then
                        ' The end date is compared with the column's own day (DDay), not with
                        ' Draw_Day.
                        If Mid(dv_Reserved(FL).Row("END_DATE_Y").ToString, 3, 2) & dv_Reserved(FL).Row("END_DATE_M").ToString & dv_Reserved(FL).Row("END_DATE_D").ToString < Format(DDay, "yyMMdd") Then
                            Flag_Sun = False
                        End If
                    End If

                    ' Day is passed as the column, so the boxes go into day columns instead of
                    ' channel columns.
                    If Flag_Sun = True Then Draw_Reserve_Sub(dv_Reserved, FL, Day, Sub_TF)

                Next
            Next

            ' Clears the channel filter so other readers of dv_Reserved see every row.
            dv_Reserved.RowFilter = ""

        Catch ex As Exception
            ClassMain.Write_Error("Draw_Reserved_Week", ex.Message)
        End Try

    End Sub

    ' Draws reservation Row of Dv as a box over column Column of the grid. The box is named
    ' "FILE_NAME:ID", which pb_Reserved_MouseDown and the act_rec plug-ins read back. SameDay is
    ' False for a slot before 05:00 that airs the morning after the column's day.
    Private Sub Draw_Reserve_Sub(ByVal Dv As DataView, ByVal Row As Integer, ByVal Column As Integer, ByVal SameDay As Boolean)

        Dim HourS, MinS, HourE, MinE As Integer
        Dim Tarea_Top, Tarea_Bottom As Integer
        Dim Box_Color As Color
        Dim Image As Bitmap
        Dim Draw_Gr As Graphics
        Dim pb As PictureBox

        Try

            ' A title match on a channel the user has not registered gives -1.
            If Column < 0 Then Exit Sub

            ' Hours and minutes are read by position from "HH:mm" text, so any other layout throws
            ' and is logged below.
            HourS = CInt(Mid(Dv(Row).Row("START_TIME").ToString, 1, 2))
            MinS = CInt(Mid(Dv(Row).Row("START_TIME").ToString, 4, 2))
            HourE = CInt(Mid(Dv(Row).Row("END_TIME").ToString, 1, 2))
            MinE = CInt(Mid(Dv(Row).Row("END_TIME").ToString, 4, 2))

            ' As in Draw_Program, a slot across 05:00 starts at the top on its own day, and ends at
            ' the bottom when it belongs to the next morning.
            If HourS <= 4 And HourE >= 5 Then
                If SameDay = True Then
                    HourS = 5 : MinS = 0
                Else
                    HourE = 4 : MinE = 59
                End If
            End If
            ' A slot ending at exactly 05:00 is clipped to 04:59 so it stays inside the grid,
            ' which ends before 05:00.
            If HourE = 5 And MinE = 0 Then HourE = 4 : MinE = 59

            ' For example, a 04:30–06:00 reservation spans 05:00–06:00 when SameDay is True and
            ' 04:30–04:59 when it is False.
            Tarea_Top = ClassMain.time_cal(HourS, MinS, 0)
            Tarea_Bottom = ClassMain.time_cal(HourE, MinE, 0)
            ' A box with no height, or with its end above its start after clipping, is skipped.
            If Tarea_Bottom - Tarea_Top <= 0 Then Exit Sub

            ' A reservation whose recording is off takes the colour of the setting.
            If Dv(Row).Row("RUN_FLAG").ToString = "True" Then
                ' A running reservation uses its own COLOR column and falls back to red.
                ' Get_Color's second argument is the fallback.
                Box_Color = ClassMain.Get_Color(Dv(Row).Row("COLOR").ToString, Color.Red)
            Else
                Box_Color = ClassMain.Get_Color(cls_Config.txt_ReserveRunColor, Color.Gray)
            End If

            ' The bitmap's height is the pixel span and its width is one pixel less than a column.
            Image = New Bitmap(Channel_Width - 1, Tarea_Bottom - Tarea_Top)
            Draw_Gr = Graphics.FromImage(Image)
            ' The fill uses the configured opacity as alpha so programs show through, while the
            ' 2-pixel border is opaque.
            Draw_Gr.Clear(Color.FromArgb(cls_Config.nud_ReserveOpacity, Box_Color))
            Draw_Gr.DrawRectangle(New System.Drawing.Pen(Box_Color, 2), 1, 1, Image.Width - 2, Image.Height - 2)
            Draw_Gr.Dispose()

            pb = New PictureBox
            pb.Name = Dv(Row).Row("FILE_NAME").ToString & ":" & Dv(Row).Row("ID").ToString
            pb.BackColor = Color.Transparent
            ' Columns are placed at Column × (Channel_Width − 1), matching the bitmap width, so
            ' boxes in neighbouring columns sit flush. For example, with Channel_Width 120, column
            ' 3 starts at x = 357.
            pb.Location = New Point(Column * Channel_Width - Column, Tarea_Top)
            pb.Size = Image.Size
            pb.Image = Image
            ' The handlers find the reservation again through pb.Name.
            AddHandler pb.MouseDown, AddressOf pb_Reserved_MouseDown
            AddHandler pb.DoubleClick, AddressOf pb_Reserved_DoubleClick
            pb_Program.Controls.Add(pb)
            pb.BringToFront()

        Catch ex As Exception
            ClassMain.Write_Error("Draw_Reserve_Sub", ex.Message)
        End Try

    End Sub

End Class
