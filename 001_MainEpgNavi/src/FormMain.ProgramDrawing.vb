' Builds the program-guide view as bitmaps shown in PictureBoxes: a column header naming channels
' or days, a row header of hour bands starting at 5, and the program grid itself. ReDraw_Program
' drives the sequence. It moves pnl_Main into the selected tab, rebuilds both headers, reloads
' dv_Program and dv_Reserved, then calls Draw_Program, the reservation drawing and Draw_TimeLine,
' and finally lines the headers up with pb_Program. Week_Mode decides whether columns are days for
' Current_Channel (count from cls_Config.cmb_GetEpgDays) or rows of dv_UserChannel, and the
' headers and grid must agree on that count. Every column starts at i * Channel_Width - i, so
' neighbouring columns share one pixel, and this formula is used the same way in all three
' drawings. Each routine catches its own exceptions and passes the message to Write_Error.
Partial Public Class FormMain
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Draw_Program
    'Page保持
    'SearchMode
    '一週間表示モード
    'ハッシュテーブル
    '検索結果ID

    '番組表
    'アイコン
    '描画用
    '設定

    'StatusBar
    '========================
    '=====ドラッグイベント=====
    '========================
    'TabMain
    '番組表のパネル

    'Panel-ColumnHeader
    'カラムヘッダーの描画
    '================================================================
    'Create_ColumnHeader( )
    '================================================================
    'ColumnHeaderの描画
    '================================================================
    Private Sub Create_ColumnHeader()
        ' Rebuilds the column header from scratch on each call: a new PictureBox, a new bitmap and
        ' one label per column, so calling it again after a mode or channel change fully replaces
        ' the old header.
        Dim brs As Brush = Nothing
        Dim fnt As Font = Nothing
        Dim pn As New Pen(Color.White, 1)
        Dim rect As RectangleF = Nothing
        Dim sf As New StringFormat()
        Dim g As Graphics
        Dim i As Integer
        Dim ColumnCount As Integer = 0
        Dim dat As New DateTime
        Dim st As String
        Try
            'ChannelのFont,Sizeを取得する。
            fnt_ChannelHeader = New Font(cls_Config.fnt_ChannelLabel, cls_Config.nud_ChannelLabel, FontStyle.Bold)
            '文字ぞろえ
            sf.Alignment = StringAlignment.Center       '横位置
            sf.LineAlignment = StringAlignment.Center   '縦位置
            'pbに追加してある既存のコントロールをすべて消す
            pnl_ColumnHeader.Controls.Clear()
            ' Controls.Clear only detaches the old box, so the box and its bitmap are disposed
            ' explicitly here; otherwise each redraw would leave a PictureBox and an image holding
            ' GDI resources.
            If pb_ColumnHeader IsNot Nothing Then
                Dim oldImage As Image = pb_ColumnHeader.Image
                pb_ColumnHeader.Dispose()
                If oldImage IsNot Nothing Then oldImage.Dispose()
            End If
            '番組表のpictureBoxを作成し、プロパティを設定する
            pb_ColumnHeader = New PictureBox
            pnl_ColumnHeader.Controls.Add(pb_ColumnHeader)
            '番組数を取得・・チャンネル表示モードなら登録チャンネル数・一週間表示モードなら日数
            If Week_Mode = True Then
                ' This count must match the one Draw_Program computes, or header labels and
                ' program columns drift apart.
                ColumnCount = cls_Config.cmb_GetEpgDays
            Else
                ColumnCount = dv_UserChannel.Count
            End If
            ' The box sits VK_DOWN pixels to the right, which is the row header's width, and is
            ' VK_DOWN high. Its width accounts for the one-pixel overlap per column, e.g. 3
            ' columns of width 100 give 300 - 3 + 2 = 299.
            With pb_ColumnHeader
                '表示場所
                .Location = New Point(VK_DOWN, 0)
                'サイズ　右端のスクロールバーを見えるようにするため、少し小さめ　25
                .Size = New Size(ColumnCount * Channel_Width - ColumnCount + 2, VK_DOWN)
            End With
            'ColumnHeaderをクリックしたときのイベント
            AddHandler pb_ColumnHeader.DoubleClick, AddressOf pb_ColumnHeader_DoubleClick
            ' The handlers go on the newly created box; the previous box was disposed above, so
            ' handlers are not stacked on one control.
            AddHandler pb_ColumnHeader.MouseDown, AddressOf pb_ColumnHeader_MouseDown
            '背景を作る
            img_ColumnHeader = New Bitmap(pb_ColumnHeader.Width, pb_ColumnHeader.Height)
            ' The background comes from the "backcolor" entry of hash_HeaderChannel, with a dark
            ' gray passed to Get_Color as the alternative.
            g = Graphics.FromImage(img_ColumnHeader)
            '背景色を黒で塗りつぶし
            g.Clear(Get_Color(hash_HeaderChannel("backcolor"), Color.FromArgb(72, 72, 72)))
            'スムージングモードをAntiAliasにする
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            ' Each column draws its left divider and a centred label in a rectangle one pixel
            ' narrower than Channel_Width; with Channel_Width 120, column 2 starts at x = 240 - 2
            ' = 238.
            For i = 0 To ColumnCount - 1
                '枠の描画
                g.DrawLine(pn, i * Channel_Width - i, 0, i * Channel_Width - i, pb_ColumnHeader.Height)
                '文字列の描画
                rect = New RectangleF(i * Channel_Width - i, 0, Channel_Width - 1, pb_ColumnHeader.Height)
                g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
                If Week_Mode = True Then
                    ' From 0:00 to 4:59 the columns begin with yesterday, because the guide's day
                    ' runs from 5:00 to 5:00 the next morning. Draw_Program applies the same shift
                    ' so that labels and data match. Sundays get pink text, Saturdays light blue
                    ' and other days white.
                    If Now.Hour >= 0 And Now.Hour <= 4 Then
                        If Now.AddDays(i - 1).DayOfWeek = DayOfWeek.Sunday Then
                            brs_ChannelHeader = New SolidBrush(Color.Pink)
                        Else
                            If Now.AddDays(i - 1).DayOfWeek = DayOfWeek.Saturday Then
                                brs_ChannelHeader = New SolidBrush(Color.LightBlue)
                            Else
                                brs_ChannelHeader = New SolidBrush(Color.White)
                            End If
                        End If
                        dat = Now.AddDays(i - 1)
                    Else
                        If Now.AddDays(i).DayOfWeek = DayOfWeek.Sunday Then
                            brs_ChannelHeader = New SolidBrush(Color.Pink)
                        Else
                            If Now.AddDays(i).DayOfWeek = DayOfWeek.Saturday Then
                                brs_ChannelHeader = New SolidBrush(Color.LightBlue)
                            Else
                                brs_ChannelHeader = New SolidBrush(Color.White)
                            End If
                        End If
                        dat = Now.AddDays(i)
                    End If
                    ' The label is the month and day followed by the weekday name in parentheses,
                    ' taken from Weekday_Name through Weekday counted with Sunday as day 1.
                    g.DrawString(Format(dat, "MM月dd日") & "(" & Weekday_Name(Weekday(dat, FirstDayOfWeek.Sunday)) & ")", fnt_ChannelHeader, brs_ChannelHeader, rect, sf)
                Else
                    ' In channel mode the text colour comes from hash_HeaderChannel "fontcolor".
                    ' chk_ChannelLabel prefixes CHANNEL_NUM to CHANNEL_NAME, and
                    ' chk_ChannelLabelBR puts the number on its own line instead of separating it
                    ' with a space.
                    st = ""
                    brs_ChannelHeader = New SolidBrush(Get_Color(hash_HeaderChannel("fontcolor"), Color.White))
                    If cls_Config.chk_ChannelLabel = True Then
                        If cls_Config.chk_ChannelLabelBR = True Then
                            st = dv_UserChannel(i).Row("CHANNEL_NUM") & vbCrLf & dv_UserChannel(i).Row("CHANNEL_NAME")
                        Else
                            st = dv_UserChannel(i).Row("CHANNEL_NUM") & " " & dv_UserChannel(i).Row("CHANNEL_NAME")
                        End If
                    Else
                        st = dv_UserChannel(i).Row("CHANNEL_NAME")
                    End If
                    g.DrawString(st, fnt_ChannelHeader, brs_ChannelHeader, rect, sf)
                End If
            Next
            ' Leaves the shared brush field white regardless of the colour used for the last
            ' column.
            brs_ChannelHeader = New SolidBrush(Color.White)
            g.Dispose()
            'pictureBoxに背景を表示するimageを設定する
            pb_ColumnHeader.Image = img_ColumnHeader
        Catch ex As Exception
            ' A failure leaves whatever was built so far; after the new PictureBox is added, it
            ' may have no image.
            Write_Error("Create_ColumnHeader", ex.Message)
        End Try
    End Sub

    'Panel-TimeLine
    'TimeLineの描画
    '================================================================
    'Create_RowHeader( )
    '================================================================
    'RowHeaderの描画
    '================================================================
    Private Sub Create_RowHeader()
        ' Rebuilds the time column the same way as the column header: the old box and image are
        ' disposed, then a fresh bitmap is painted with one band per hour starting at 5.
        Dim brs As Brush = Nothing
        Dim fnt As Font = Nothing
        Dim pn As New Pen(Color.White, 1)
        Dim rect As RectangleF = Nothing
        Dim sf As New StringFormat
        Dim g As Graphics
        Dim i As Integer
        Try
            'TimeのFont,Sizeを取得する。
            fnt_TimeHeader = New Font(cls_Config.fnt_TimeLabel, cls_Config.nud_TimeLabel, FontStyle.Bold)
            '文字ぞろえ
            sf.Alignment = StringAlignment.Center               '横位置
            sf.LineAlignment = StringAlignment.Center           '縦位置
            'pbに追加してある既存のコントロールをすべて消す
            pnl_RowHeader.Controls.Clear()
            If pb_RowHeader IsNot Nothing Then
                Dim oldImage As Image = pb_RowHeader.Image
                pb_RowHeader.Dispose()
                If oldImage IsNot Nothing Then oldImage.Dispose()
            End If
            '番組表のpictureBoxを作成し、プロパティを設定する
            pb_RowHeader = New PictureBox
            pnl_RowHeader.Controls.Add(pb_RowHeader)
            With pb_RowHeader
                '表示場所
                .Location = New Point(0, 0)
                ' The width VK_DOWN equals the column header's x offset, and the height covers 24
                ' hours, from 5:00 to 5:00 the next day.
                .Size = New Size(VK_DOWN, OneHour_Height * 24)
            End With
            '背景を作る
            img_RowHeader = New Bitmap(pb_RowHeader.Width, pb_RowHeader.Height)
            g = Graphics.FromImage(img_RowHeader)
            '背景色を黒で塗りつぶし
            g.Clear(Get_Color(hash_HeaderTime("backcolor"), Color.FromArgb(72, 72, 72)))
            'スムージングモードをAntiAliasにする
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            For i = 0 To 24
                ' Per-hour colours are looked up with a two-digit hour suffix. For i = 0 the key
                ' is "fontcolor05"; for i = 20 the hour is 25, "025" is cut to "25", and the key
                ' is "fontcolor25". Hours after midnight keep counting past 23 and do not wrap to
                ' 0.
                brs_TimeHeader = New SolidBrush(Get_Color(hash_HeaderTime("fontcolor" & Strings.Right("0" & (i + 5).ToString, 2)), Color.White))
                'Timeの背景色
                brs_TimeHeaderBack = New SolidBrush(Get_Color(hash_HeaderTime("backcolor" & Strings.Right("0" & (i + 5).ToString, 2)), Color.FromArgb(72, 72, 72)))
                ' Each band is filled with its own background and gets a white line at its top
                ' edge, so one line separates every pair of hours.
                g.FillRectangle(brs_TimeHeaderBack, 0, i * OneHour_Height, pb_RowHeader.Width, OneHour_Height)
                g.DrawLine(pn, 0, i * OneHour_Height, pb_RowHeader.Width, i * OneHour_Height)
                rect = New RectangleF(0, i * OneHour_Height, pb_RowHeader.Width, OneHour_Height)
                g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
                ' Labels run from 5 upward, so early-morning hours of the next day appear as 24,
                ' 25 and so on, matching the continuous 5:00-based axis of the grid.
                g.DrawString((i + 5).ToString, fnt_TimeHeader, brs_TimeHeader, rect, sf)
            Next
            g.Dispose()
            'pictureBoxに背景を表示するimageを設定する
            pb_RowHeader.Image = img_RowHeader
        Catch ex As Exception
            Write_Error("Create_RowHeader", ex.Message)
        End Try
    End Sub

    '番組表描画処理
    '================================================================
    'Draw_Program( )
    '================================================================
    '番組表に番組の枠およびタイトル、サブタイトルを描画する
    '================================================================
    Private Sub Draw_Program()
        ' Nothing is drawn without user channels or a loaded program view. img_Program must
        ' already exist, because the next Graphics.FromImage call is outside the Try and any
        ' exception from it reaches the caller.
        If dv_UserChannel Is Nothing Then Exit Sub
        If dv_UserChannel.Count = 0 Then Exit Sub
        If dv_Program Is Nothing Then Exit Sub
        Dim g As Graphics = Nothing
        Dim Tarea_Top, Tarea_Bottom, Tarea_Height, HourS, HourM, MinS, MinM As Integer
        Dim ToppicOffset, ToppicCount As Integer
        Dim pn As Pen = Nothing, brs As Brush = Nothing, fnt As Font = Nothing, rect As RectangleF = Nothing
        Dim ChannelCount As Integer = 0
        Dim ary_SearchHit As Integer = 0
        '背景を作る
        g = Graphics.FromImage(img_Program)
        ' Time slots with no program stay WhiteSmoke.
        g.Clear(Color.WhiteSmoke)
        'スムージングモードをAntiAliasにする
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        '文字ぞろえ
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Near         '横位置
        sf.LineAlignment = StringAlignment.Near     '縦位置
        ToppicOffset = 0
        HourS = 0
        HourM = 0
        Tarea_Top = 0
        Tarea_Bottom = 0
        MinS = 0
        MinM = 0
        Tarea_Height = 0
        ToppicCount = 0
        Dim clist(1) As Object
        Dim slist(1) As Object
        Dim Msize As SizeF
        Dim Ypos As Integer
        Dim Yoffset As Integer = 0
        Ypos = 0
        Dim srect As Rectangle = Nothing
        Dim Realtime As Date = Nothing
        '番組の描画
        Try
            '番組数を取得・・チャンネル表示モードなら登録チャンネル数・一週間表示モードなら日数
            If Week_Mode = True Then
                ChannelCount = cls_Config.cmb_GetEpgDays
            Else
                ChannelCount = dv_UserChannel.Count
            End If
            ' For each column the right divider is drawn first. dv_Program's RowFilter is then
            ' replaced, so after this loop the view keeps the filter of the last column. The sort
            ' by date and START_TIME makes row 0 the earliest program, which the midnight check
            ' below depends on.
            For k = 0 To ChannelCount - 1
                g.DrawLine(pen_Program, (k + 1) * Channel_Width - (k + 1), 0, (k + 1) * Channel_Width - (k + 1), pb_Program.Height)
                'その局・その時間帯
                If Week_Mode = True Then
                    '一週間EPGのとき
                    If Now.Hour >= 0 And Now.Hour <= 4 Then
                        ' Uses the same 0:00–4:59 one-day shift as the column header. Rows are
                        ' then picked by a FILE_NAME that starts with that day's six-digit
                        ' year-month-day text, for the single channel in Current_Channel.
                        Realtime = Now.AddDays(k - 1)
                    Else
                        Realtime = Now.AddDays(k)
                    End If
                    dv_Program.RowFilter = "CHANNEL_CODE='" & Current_Channel & "' AND FILE_NAME LIKE '" & Format(Realtime, "yyMMdd") & "%'"
                    dv_Program.Sort = "DATA_DATE_Y,DATA_DATE_M,DATA_DATE_D,START_TIME"
                Else
                    'チャンネル表示のとき
                    dv_Program.RowFilter = "CHANNEL_CODE = '" & dv_UserChannel(k).Row("CHANNEL_CODE") & "' AND CHANNEL_FILENAME='" & dv_UserChannel(k).Row("CHANNEL_FILENAME") & "'"
                    dv_Program.Sort = "DATA_DATE_Y,DATA_DATE_M,DATA_DATE_D,START_TIME"
                End If
                If dv_Program.Count > 0 Then
                    For i = 0 To dv_Program.Count - 1
                        '初期化
                        HourS = 0
                        HourM = 0
                        Tarea_Top = 0
                        Tarea_Bottom = 0
                        MinS = 0
                        MinM = 0
                        Tarea_Height = 0
                        ToppicOffset = 0
                        ToppicCount = 0
                        Ypos = 0
                        clist = Nothing : slist = Nothing
                        srect = Nothing
                        ' START_TIME and END_TIME are expected as "HH:MM". Without a colon the
                        ' list stays Nothing, indexing it throws, and the outer Catch ends drawing
                        ' for all remaining columns.
                        If InStr(dv_Program(i).Row("START_TIME"), ":") > 0 Then clist = Split(dv_Program(i).Row("START_TIME"), ":")
                        If InStr(dv_Program(i).Row("END_TIME"), ":") > 0 Then slist = Split(dv_Program(i).Row("END_TIME"), ":")
                        ' The string parts are converted to Integer implicitly, so "09" becomes 9.
                        HourS = clist(0) : HourM = slist(0)
                        MinS = clist(1) : MinM = slist(1)
                        '深夜帯の連続の場所チェック
                        If HourS <= 4 And HourM >= 5 Then
                            If i = 0 Then
                                HourS = 5 : MinS = 0
                            Else
                                HourM = 4 : MinM = 59
                            End If
                        End If
                        ' A program ending exactly at 5:00 is pulled back to 4:59, which keeps its
                        ' end inside the same 5:00-to-5:00 axis that time_cal maps onto.
                        If HourM = 5 And MinM = 0 Then HourM = 4 : MinM = 59
                        Tarea_Top = time_cal(HourS, MinS, 0)
                        Tarea_Bottom = time_cal(HourM, MinM, 0)
                        ' Blocks of zero or negative height are skipped entirely and are not
                        ' counted as search hits either.
                        If Tarea_Bottom - Tarea_Top > 0 Then
                            '5:00～翌5:00の時間軸に対応する座標の取得
                            'Tarea_Top = 5:00=0になる座標。この値を引いてやればpicturebox上の座標になる
                            '番組の枠の色
                            brs_Program = New SolidBrush(Color.White)
                            '番組の枠の色
                            If dv_Program(i).Row("GENRE") <> "" Then
                                ' Non-empty GENRE picks the fill colour from hash_Genre, with
                                ' white as the alternative passed to Get_Color.
                                brs_Program = New SolidBrush(Get_Color(hash_Genre(dv_Program(i).Row("GENRE")), Color.White))
                            End If
                            '枠の描画
                            g.FillRectangle(brs_Program, k * Channel_Width - k, Tarea_Top, Channel_Width - 1, Tarea_Bottom - Tarea_Top)
                            g.DrawRectangle(pen_Program, k * Channel_Width - k, Tarea_Top, Channel_Width - 1, Tarea_Bottom - Tarea_Top)
                            g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
                            If cfg_TimeVisible = True Or cfg_IconVisible = True Then
                                If cfg_TimeVisible = True Then
                                    ' The time text is at most nud_Time + 4 high but never taller
                                    ' than the block's inner height. With nud_Time 12, a 20 px
                                    ' block gives 16 ≥ 16 and uses 16; a 15 px block gives 11 and
                                    ' uses 11.
                                    If Tarea_Bottom - Tarea_Top - 4 >= cls_Config.nud_Time + 4 Then
                                        rect = New RectangleF(k * Channel_Width - k + 2, Tarea_Top + 3, Channel_Width - 3, cls_Config.nud_Time + 4)
                                    Else
                                        rect = New RectangleF(k * Channel_Width - k + 2, Tarea_Top + 3, Channel_Width - 3, Tarea_Bottom - Tarea_Top - 4)
                                    End If
                                    ' Ypos is the horizontal start of the icon row. The full
                                    ' "HH:MM" text gets 35 px, while minutes only (clist(1)) get
                                    ' 15 px.
                                    If cls_Config.rbo_HHMM = True Then
                                        Ypos = 35
                                        g.DrawString(dv_Program(i).Row("START_TIME"), fnt_Time, brs_Time, rect, sf)
                                    Else
                                        Ypos = 15
                                        g.DrawString(clist(1), fnt_Time, brs_Time, rect, sf)
                                    End If
                                    ' Pushes the title down below the time row.
                                    ToppicOffset = cls_Config.nud_Time + 8
                                End If
                                If cfg_IconVisible = True Then
                                    '分類・新・終・再があるか確認
                                    If InStr(dv_Program(i).Row("ICON_NEWENDREP"), "新") > 0 Then
                                        Icon_Bitmap = New Bitmap(hash_Icon("新").ToString)
                                        If Tarea_Bottom - Tarea_Top - 4 >= Icon_Bitmap.Height Then
                                            srect = New Rectangle(0, 0, Icon_Bitmap.Width, Icon_Bitmap.Height)
                                            rect = CType(srect, RectangleF)
                                            srect = New Rectangle(k * Channel_Width - k + Ypos + 3 + ToppicCount * 15, Tarea_Top + 3, 13, 13)
                                        Else
                                            srect = New Rectangle(0, 0, Icon_Bitmap.Width, Tarea_Bottom - Tarea_Top - 4)
                                            rect = CType(srect, RectangleF)
                                            srect = New Rectangle(k * Channel_Width - k + Ypos + 3 + ToppicCount * 15, Tarea_Top + 3, 13, Tarea_Bottom - Tarea_Top - 4)
                                        End If
                                        g.DrawImage(Icon_Bitmap, srect, rect, GraphicsUnit.Pixel)
                                        Icon_Bitmap.Dispose()
                                        ToppicCount += 1
                                    End If
                                    If InStr(dv_Program(i).Row("ICON_NEWENDREP"), "終") > 0 Then
                                        Icon_Bitmap = New Bitmap(hash_Icon("終").ToString)
                                        If Tarea_Bottom - Tarea_Top - 4 >= Icon_Bitmap.Height Then
                                            srect = New Rectangle(0, 0, Icon_Bitmap.Width, Icon_Bitmap.Height)
                                            rect = CType(srect, RectangleF)
                                            srect = New Rectangle(k * Channel_Width - k + Ypos + 3 + ToppicCount * 15, Tarea_Top + 3, 13, 13)
                                        Else
                                            srect = New Rectangle(0, 0, Icon_Bitmap.Width, Tarea_Bottom - Tarea_Top - 4)
                                            rect = CType(srect, RectangleF)
                                            srect = New Rectangle(k * Channel_Width - k + Ypos + 3 + ToppicCount * 15, Tarea_Top + 3, 13, Tarea_Bottom - Tarea_Top - 4)
                                        End If
                                        g.DrawImage(Icon_Bitmap, srect, rect, GraphicsUnit.Pixel)
                                        Icon_Bitmap.Dispose()
                                        ToppicCount += 1
                                    End If
                                    If InStr(dv_Program(i).Row("ICON_NEWENDREP"), "再") > 0 Then
                                        Icon_Bitmap = New Bitmap(hash_Icon("再").ToString)
                                        If Tarea_Bottom - Tarea_Top - 4 >= Icon_Bitmap.Height Then
                                            srect = New Rectangle(0, 0, Icon_Bitmap.Width, Icon_Bitmap.Height)
                                            rect = CType(srect, RectangleF)
                                            srect = New Rectangle(k * Channel_Width - k + Ypos + 3 + ToppicCount * 15, Tarea_Top + 3, 13, 13)
                                        Else
                                            srect = New Rectangle(0, 0, Icon_Bitmap.Width, Tarea_Bottom - Tarea_Top - 4)
                                            rect = CType(srect, RectangleF)
                                            srect = New Rectangle(k * Channel_Width - k + Ypos + 3 + ToppicCount * 15, Tarea_Top + 3, 13, Tarea_Bottom - Tarea_Top - 4)
                                        End If
                                        g.DrawImage(Icon_Bitmap, srect, rect, GraphicsUnit.Pixel)
                                        Icon_Bitmap.Dispose()
                                        ToppicCount += 1
                                    End If
                                    ' Any hash_Icon key found as a substring of ICON_OTHER adds
                                    ' another icon after the new, final and rerun markers.
                                    For Each key As String In hash_Icon.Keys
                                        If InStr(dv_Program(i).Row("ICON_OTHER"), key) > 0 Then
                                            Icon_Bitmap = New Bitmap(hash_Icon(key).ToString)
                                            If Tarea_Bottom - Tarea_Top - 4 >= Icon_Bitmap.Height Then
                                                srect = New Rectangle(0, 0, Icon_Bitmap.Width, Icon_Bitmap.Height)
                                                rect = CType(srect, RectangleF)
                                                srect = New Rectangle(k * Channel_Width - k + Ypos + 3 + ToppicCount * 15, Tarea_Top + 3, 13, 13)
                                            Else
                                                srect = New Rectangle(0, 0, Icon_Bitmap.Width, Tarea_Bottom - Tarea_Top - 4)
                                                rect = CType(srect, RectangleF)
                                                srect = New Rectangle(k * Channel_Width - k + Ypos + 3 + ToppicCount * 15, Tarea_Top + 3, 13, Tarea_Bottom - Tarea_Top - 4)
                                            End If
                                            g.DrawImage(Icon_Bitmap, srect, rect, GraphicsUnit.Pixel)
                                            Icon_Bitmap.Dispose()
                                            ToppicCount += 1
                                        End If
                                    Next
                                End If
                                ' Once any icon is drawn, the title is pushed down by the time-row
                                ' offset even when the time itself is hidden.
                                If ToppicCount > 0 Then
                                    ToppicOffset = cls_Config.nud_Time + 8
                                End If
                            End If
                            'タイトル（Detailがあればタイトルの下にサブタイトルを表示する）
                            rect = New RectangleF(k * Channel_Width - k + 2, Tarea_Top + 2 + ToppicOffset, Channel_Width - 3, Tarea_Bottom - Tarea_Top - 1 - ToppicOffset)
                            g.DrawString(dv_Program(i).Row("TITLE"), fnt_Title, brs_Title, rect, sf)
                            'タイトル描画サイズからタイトルの居場所を求める
                            Msize = g.MeasureString(dv_Program(i).Row("TITLE"), fnt_Title)
                            ' The title height is estimated as line height × (whole widths the
                            ' one-line title spans + 2). A 150 × 15 title in a column with
                            ' Channel_Width 103 gives 150 \ 100 = 1, so 15 × 3 = 45 px.
                            Yoffset = Msize.Height * ((Msize.Width \ (Channel_Width - 3)) + 2)
                            'Detail情報
                            If Tarea_Bottom - Tarea_Top > 30 Then
                                rect = New RectangleF(k * Channel_Width - k + 2, Tarea_Top + 2 + Yoffset + ToppicOffset, Channel_Width - 3, Tarea_Bottom - Tarea_Top - 1 - Yoffset - 3 - ToppicOffset)
                                If dv_Program(i).Row("SUB_TITLE") <> "" Then
                                    If cls_Config.chk_DetailVisible = True Then
                                        g.DrawString(dv_Program(i).Row("SUB_TITLE") & vbCrLf & dv_Program(i).Row("DETAIL"), fnt_Detail, brs_Detail, rect, sf)
                                    Else
                                        g.DrawString(dv_Program(i).Row("SUB_TITLE"), fnt_Detail, brs_Detail, rect, sf)
                                    End If
                                Else
                                    If cls_Config.chk_DetailVisible = True Then g.DrawString(dv_Program(i).Row("DETAIL"), fnt_Detail, brs_Detail, rect, sf)
                                End If
                            End If
                            'ここでは検索画面で検索されていれば検索の結果一致したものは白くならない
                            If Search_Mode = True Then
                                ary_SearchHit += 1
                                If ary_SearchHitID.Contains(dv_Program(i).Row("FILE_NAME") & dv_Program(i).Row("ID")) = False Then
                                    g.FillRectangle(New SolidBrush(Color.FromArgb(200, Color.White)), k * Channel_Width - k, Tarea_Top, Channel_Width - 1, Tarea_Bottom - Tarea_Top)
                                    ary_SearchHit -= 1
                                End If
                            End If
                        End If
                    Next
                End If
            Next
            'pictureBoxに背景を表示するimageを設定する
            pb_Program.Image = img_Program
            'ヒットした数を表示する
            If ary_SearchHit > 0 Then ToolStripStatusLabel1.Text = "検索結果：" & ary_SearchHit.ToString & "件"
        Catch ex As Exception
            Write_Error("Draw_Program", ex.Message)
        Finally
            ' Releases the Graphics object and the shared icon bitmap even when drawing stopped on
            ' an exception.
            If g IsNot Nothing Then g.Dispose()
            If Icon_Bitmap IsNot Nothing Then Icon_Bitmap.Dispose()
        End Try
    End Sub

    '番組表アップデート
    '================================================================
    'ReDraw_Program( )
    '================================================================
    '番組表に番組の枠およびタイトル、サブタイトルを描画する
    '================================================================
    Private Sub ReDraw_Program()
        ' Runs only when tab pages exist and a tab is selected. Adding pnl_Main to the selected
        ' page moves it there, since a control has only one parent.
        Try
            If tbp_TabPage IsNot Nothing Then
                If tab_Main.SelectedIndex >= 0 Then
                    tbp_TabPage(tab_Main.SelectedIndex).Controls.Add(pnl_Main)
                    ' The previous views are disposed before being replaced, and a collection is
                    ' forced after pb_Program's child controls are cleared.
                    If dv_Program IsNot Nothing Then dv_Program.Dispose()
                    If dv_Reserved IsNot Nothing Then dv_Reserved.Dispose()
                    If pb_Program IsNot Nothing Then pb_Program.Controls.Clear()
                    GC.Collect()
                    CurrentID = ""
                    ' The headers are rebuilt before the data reload, and they use the current
                    ' Week_Mode and dv_UserChannel.
                    Create_ColumnHeader()
                    Create_RowHeader()
                    If Week_Mode = True Then
                        ' Week mode reads programs with an empty name, while channel mode passes
                        ' the selected tab page's Name. Draw_Program then filters this view per
                        ' column.
                        dv_Program = Read_dv_Program("", Path_Data_Epg)
                    Else
                        dv_Program = Read_dv_Program(tbp_TabPage(tab_Main.SelectedIndex).Name, Path_Data_Epg)
                    End If
                    dv_Reserved = Read_dv_Reserved(Path_Data_Rec)
                    ' Draw_Program runs first. The reservation drawing, chosen by Week_Mode, and
                    ' Draw_TimeLine follow after it.
                    Draw_Program()
                    If Week_Mode = True Then
                        Draw_Reserved_Week()
                    Else
                        Draw_Reserved()
                    End If
                    Draw_TimeLine()
                    ' The headers are moved to pb_Program's current offsets so that they stay
                    ' aligned with the grid's scrolled position.
                    pb_RowHeader.Top = pb_Program.Top
                    pb_ColumnHeader.Left = pb_Program.Left
                End If
            End If
        Catch ex As Exception
            ' A failure part-way leaves whatever headers and views were already rebuilt.
            Write_Error("ReDraw_Program", ex.Message)
        End Try
    End Sub

End Class
