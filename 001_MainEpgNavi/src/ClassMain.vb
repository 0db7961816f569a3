' Starts the EPG viewer and holds the shared helpers that its form calls. Main lets only one
' instance run by using a named mutex, restores the window size from config.xml next to the
' executable, and runs FormMain until it closes. The time helpers treat 05:00 as the start of a
' broadcast day, so hours 0 to 4 count as 24 to 28, and they turn times into pixel offsets with
' FormMain's shared per-hour and per-minute sizes. Comma-separated .dat files are read with
' FormMain.enc_jis into DataViews, and the reservation view from Read_dv_Reserved is the input
' that Remake_dv_Reserved and Read_dv_TodayReserved reshape. Most helpers log failures through
' Write_Error and return a default value instead of throwing.
Imports System.IO
Imports System.Threading
Imports System.Xml.Serialization
Imports System.Text.RegularExpressions

''' <summary>
''' Every member is Shared and the only field is the mutex, so the helpers rely on FormMain's shared
''' fields (enc_jis, the pixel sizes, cls_Config, Path_Keyword_History) rather than on state kept
''' here.
''' </summary>
Class ClassMain

    ' Mutexオブジェクトの作成
    Private Shared _mutex As Mutex

    ''' <summary>
    ''' Runs on an STA thread, as Windows Forms expects. blnCreatedNew comes back False when another
    ''' process already created the mutex named EpgNavi, and the single-instance test below reads
    ''' that flag.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        Dim blnCreatedNew As Boolean
        Dim Path_Config As String
        Dim Ser_tmp As System.Xml.Serialization.XmlSerializer
        Dim Config_tmp As ClassConfig
        Dim fm_main As FormMain

        ' Visual styles must be enabled before the first control or message box is created, so
        ' this call comes first.
        System.Windows.Forms.Application.EnableVisualStyles()

        '重複チェック
        _mutex = New Mutex(True, "EpgNavi", blnCreatedNew)

        '重複してた場合
        If Not blnCreatedNew Then
            ' 警告を表示する　(まぁ TaskTrayに格納可能にしてれば大丈夫なのだが)
            MessageBox.Show("多重起動はできません。")
            ' A second instance returns here before any form exists. The first instance keeps
            ' ownership of the mutex, and the shared field keeps that object reachable while the
            ' application runs.
            Exit Sub
        End If

        ' The form is created before the configuration is read, so the saved size can be applied
        ' to it before Application.Run shows it.
        fm_main = New FormMain
        Cursor.Current = Cursors.Default

        ' When config.xml is absent, the form keeps the size it was designed with.
        Path_Config = GetAssmblyDirecrtory() + "\config.xml"
        If System.IO.File.Exists(Path_Config) Then
            Config_tmp = New ClassConfig()
            '構成データ読み込み
            Using fs_tmp As New System.IO.FileStream(Path_Config, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                Ser_tmp = New System.Xml.Serialization.XmlSerializer(GetType(ClassConfig))
                ' A malformed config.xml makes Deserialize throw. Nothing in Main catches that, so
                ' the exception leaves Main before the form runs.
                Config_tmp = Ser_tmp.Deserialize(fs_tmp)
            End Using
            ' At startup only the two window-size values of the configuration are used.
            fm_main.Width = Config_tmp.nud_WindowSizeWidth
            fm_main.Height = Config_tmp.nud_WindowSizeHeight
        End If

        ' Blocks until FormMain closes. The Dispose that follows then releases the form's
        ' resources.
        Application.Run(fm_main)
        fm_main.Dispose()

    End Sub


    ''' <summary>
    ''' yymmdd形式の日付変換
    ''' </summary>
    ''' <param name="YYMMDD">String</param>
    ''' <returns>Boolean</returns>
    ''' <remarks>変換成功ならTrue</remarks>
    Public Shared Function Change_Date(ByRef YYMMDD As String) As Boolean

        ' The argument is ByRef. On success the caller's six-character yymmdd string is rewritten
        ' in place as 20yy/mm/dd, so the century is always 20. Any other length, or digits that do
        ' not form a date (a month part of 13, for example), leave the string unchanged and return
        ' False. A Nothing argument fails on Length, is logged, and returns False.
        Change_Date = False
        Try
            If YYMMDD.Length = 6 Then
                If IsDate("20" + Mid(YYMMDD, 1, 2) + "/" + Mid(YYMMDD, 3, 2) + "/" + Mid(YYMMDD, 5, 2)) Then
                    YYMMDD = "20" + Mid(YYMMDD, 1, 2) + "/" + Mid(YYMMDD, 3, 2) + "/" + Mid(YYMMDD, 5, 2)
                    Change_Date = True
                End If
            End If
        Catch exc As Exception
            Write_Error("Change_Date", exc.Message)
        End Try

    End Function


    '日付変換[yymmdd → Date]
    Public Shared Function Change_Date2(ByRef YYMMDD As String) As DateTime
        ' Starts from Now(), so an input that is not a valid six-character date yields the current
        ' date and time. On success the ByRef argument is also rewritten to 20yy/mm/dd before
        ' CDate parses it.
        Change_Date2 = Now()
        Try
            If YYMMDD.Length = 6 Then
                If IsDate("20" + Mid(YYMMDD, 1, 2) + "/" + Mid(YYMMDD, 3, 2) + "/" + Mid(YYMMDD, 5, 2)) Then
                    YYMMDD = "20" + Mid(YYMMDD, 1, 2) + "/" + Mid(YYMMDD, 3, 2) + "/" + Mid(YYMMDD, 5, 2)
                    Change_Date2 = CDate(YYMMDD)
                End If
            End If
        Catch exc As Exception
            Write_Error("Change_Date2", exc.Message)
        End Try
    End Function


    ''' <summary>
    ''' Maps 0 to 6 with Sunday as 0, the same numbering as DayOfWeek. That is why
    ''' Read_dv_TodayReserved can pass a DayOfWeek value straight in. Any other number gives an
    ''' empty string.
    ''' </summary>
    Public Shared Function disp_Week(ByVal Week As Integer) As String
        disp_Week = ""
        Try
            Select Case Week
                Case 0 : disp_Week = "日"
                Case 1 : disp_Week = "月"
                Case 2 : disp_Week = "火"
                Case 3 : disp_Week = "水"
                Case 4 : disp_Week = "木"
                Case 5 : disp_Week = "金"
                Case 6 : disp_Week = "土"
            End Select
        Catch exc As Exception
            Write_Error("disp_Week1", exc.Message)
        End Try
    End Function

    ''' <summary>
    ''' 曜日を計算する
    ''' </summary>
    ''' <param name="YYMMDD">String</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function disp_Week(ByVal YYMMDD As String, ByVal add_day As Integer) As String
        ' Expands yymmdd to 20yy/mm/dd, shifts it by add_day days (negative values go back), and
        ' returns the weekday of the result as one kanji. A Saturday date with add_day 1 yields 日.
        ' Input that is not a date gives an empty string.
        disp_Week = ""

        Try
            YYMMDD = "20" + Mid(YYMMDD, 1, 2) + "/" + Mid(YYMMDD, 3, 2) + "/" + Mid(YYMMDD, 5, 2)
            If IsDate(YYMMDD) Then
                Select Case (CDate(YYMMDD).AddDays(add_day)).DayOfWeek
                    Case DayOfWeek.Sunday : disp_Week = "日"
                    Case DayOfWeek.Monday : disp_Week = "月"
                    Case DayOfWeek.Tuesday : disp_Week = "火"
                    Case DayOfWeek.Wednesday : disp_Week = "水"
                    Case DayOfWeek.Thursday : disp_Week = "木"
                    Case DayOfWeek.Friday : disp_Week = "金"
                    Case DayOfWeek.Saturday : disp_Week = "土"
                End Select
            End If
        Catch exc As Exception
            Write_Error("disp_Week2", exc.Message)
        End Try

    End Function

    '時間表示[241 → 4時間1分]
    Public Shared Function HourTime(ByVal min As Integer) As String
        ' Splits a minute count into whole hours and the rest: 90 gives 1時間30分 and 45 gives 45分.
        ' Zero returns an empty string rather than 0分.
        Dim int_hour As Integer = 0
        Dim int_min As Integer = 0
        HourTime = ""
        Try
            If min <> 0 Then
                int_hour = min \ 60
                int_min = min Mod 60

                If int_hour > 0 Then
                    HourTime = CStr(int_hour) + "時間" + CStr(int_min) + "分"
                Else
                    HourTime = CStr(int_min) + "分"
                End If
            End If
        Catch exc As Exception
            Write_Error("HourTime1", exc.Message)
        End Try

    End Function

    '番組時間を求める[07:00,08:00→1時間0分]
    Public Shared Function HourTime(ByVal start_time As String, ByVal end_time As String) As String
        ' Computes a duration from two HH:MM strings on the broadcast-day clock. Hours 0 to 4 are
        ' first moved to 24 to 28. Example: 23:30 to 01:15 becomes 1410 and 1515 minutes, a
        ' 105-minute gap shown as 1時間45分. Input without a colon in both strings, or with
        ' non-numeric parts, returns an empty string.
        Dim s_hour As Integer = 0
        Dim s_min As Integer = 0
        Dim ary_start_time(1) As Object

        Dim e_hour As Integer = 0
        Dim e_min As Integer = 0
        Dim ary_end_time(1) As Object

        Dim term_hour As Integer = 0
        Dim term_min As Integer = 0

        HourTime = ""
        Try
            If InStr(start_time, ":") > 0 And InStr(end_time, ":") > 0 Then
                ary_start_time = Split(start_time, ":")
                ary_end_time = Split(end_time, ":")
                If IsNumeric(ary_start_time(0)) And IsNumeric(ary_start_time(1)) And IsNumeric(ary_end_time(0)) And IsNumeric(ary_end_time(1)) Then
                    s_hour = CInt(ary_start_time(0))
                    s_min = CInt(ary_start_time(1))
                    e_hour = CInt(ary_end_time(0))
                    e_min = CInt(ary_end_time(1))
                    If s_hour >= 0 And s_hour <= 4 Then
                        s_hour = s_hour + 24
                    End If
                    If e_hour >= 0 And e_hour <= 4 Then
                        e_hour = e_hour + 24
                    End If
                    ' Handles an end that is still earlier after the 0-4 shift by adding a day.
                    ' For example, 22:00 to 21:00 is read as a 23-hour span.
                    If e_hour * 60 + e_min < s_hour * 60 + s_min Then
                        e_hour = e_hour + 24
                    End If
                    term_hour = (e_hour * 60 + e_min - (s_hour * 60 + s_min)) \ 60
                    term_min = (e_hour * 60 + e_min - (s_hour * 60 + s_min)) Mod 60
                    If term_hour > 0 Then
                        HourTime = CStr(term_hour) + "時間" + CStr(term_min) + "分"
                    Else
                        HourTime = CStr(term_min) + "分"
                    End If
                End If
            End If
        Catch exc As Exception
            Write_Error("HourTime2", exc.Message)
        End Try
    End Function


    '0時～4時台の時間を24時以降に変換[00:30 → 24:30]
    Public Shared Function ReplaceTime(ByVal str As String) As String
        ' Only the first two characters are read as the hour, and only characters 3 to 5 are kept
        ' after it, so HH:MM input is expected. 01:30 becomes 25:30, and 13:45 comes back
        ' unchanged.
        Dim rep_hour As Integer
        ReplaceTime = ""
        Try
            If str <> "" Then
                If IsNumeric(Mid(str, 1, 2)) Then
                    rep_hour = CInt(Mid(str, 1, 2))
                    If rep_hour >= 0 And rep_hour < 5 Then
                        rep_hour = rep_hour + 24
                    End If
                End If
            End If
            '   0 - 4の数字を 24 - 28の時間に変換する
            ReplaceTime = Right("0" + CStr(rep_hour), 2) + Mid(str, 3, 3)
        Catch exc As Exception
            Write_Error("ReplaceTime", exc.Message)
        End Try

    End Function


    'スタート時間とかかる時間(分)数から終了時間を求める
    Public Shared Function get_endtime(ByVal start_time As String, ByVal term_minutes As Integer) As String
        ' Adds a duration to HH:MM without wrapping at 24, matching the 24-28 hour style used
        ' elsewhere. 23:50 plus 20 minutes gives 24:10, and 02:30 plus 150 minutes gives 05:00. A
        ' start without a colon, or with non-numeric parts, returns an empty string.
        Dim term_hour As Integer = 0
        Dim term_min As Integer = 0
        Dim ary_starttime(1) As Object
        get_endtime = ""
        Try
            term_hour = term_minutes \ 60
            term_min = term_minutes Mod 60
            If InStr(start_time, ":") > 0 Then
                ary_starttime = Split(start_time, ":")
                If IsNumeric(ary_starttime(0)) And IsNumeric(ary_starttime(1)) Then
                    term_hour = CInt(ary_starttime(0)) + term_hour
                    term_min = CInt(ary_starttime(1)) + term_min
                    ' After Mod the duration's minutes are at most 59. With a start minute of 0 to
                    ' 59 the sum stays under 120, so a single carry is enough.
                    If term_min >= 60 Then
                        term_hour = term_hour + 1
                        term_min = term_min - 60
                    End If
                    get_endtime = Right("0" + CStr(term_hour), 2) + ":" + Right("0" + CStr(term_min), 2)
                End If
            End If
        Catch exc As Exception
            Write_Error("get_endtime", exc.Message)
        End Try
    End Function

    'スタートタイムをPixelに変換
    Public Shared Function get_start_x(ByVal start_time As String) As Integer
        ' Counts minutes from 05:00, the top of the grid, and scales them by
        ' FormMain.OneMin_Height. Hours 0 to 4 become 19 to 23 and later hours lose 5. So 05:00
        ' maps to 0 minutes, and both 00:30 and its ReplaceTime form 24:30 map to 1170. A string
        ' without a colon fails on the second array element, is logged, and returns 0.
        Dim int_Hour As Integer = 0
        Dim int_Min As Integer = 0
        Dim ary_starttime(1) As Object
        get_start_x = 0
        Try
            ary_starttime = Split(start_time, ":")
            int_Hour = CInt(ary_starttime(0))
            int_Min = CInt(ary_starttime(1))
            If int_Hour >= 0 And int_Hour < 5 Then
                int_Hour = int_Hour + 24 - 5
            Else
                int_Hour = int_Hour - 5
            End If
            get_start_x = ((int_Hour * 60) + int_Min) * FormMain.OneMin_Height
        Catch exc As Exception
            Write_Error("get_start_x", exc.Message)
        End Try
    End Function

    '時間からピクセル位置に変換する場合
    Public Shared Function time_cal(ByVal inhour As Integer, ByVal inminute As Integer, ByVal inplus As Integer) As Object
        ' Uses the same 05:00-based offset as get_start_x, but takes separate hour and minute
        ' values, FormMain.OneHour_Height, and an extra caller-supplied inplus. For 06:15 with
        ' inplus 0 the result is one hour height plus 15 minute heights. Math.Abs keeps the result
        ' non-negative, and it is returned as Object.
        time_cal = 0
        Try
            If inhour >= 0 And inhour <= 4 Then
                inhour = inhour + 24
            End If
            time_cal = Math.Abs((inhour - 5) * FormMain.OneHour_Height + inminute * FormMain.OneMin_Height + inplus)
        Catch exc As Exception
            Write_Error("time_cal", exc.Message)
        End Try
    End Function


    Public Shared Function get_program_length(ByVal start_time As String, ByVal end_time As String) As Integer
        get_program_length = 0
        ' Both offsets come from get_start_x, which logs its own failures and yields 0. The length
        ' is the difference of the two offsets and stays 0 whenever the end offset is not greater
        ' than the start offset, equal times included.
        Dim s_x As Integer = get_start_x(start_time)
        Dim e_x As Integer = get_start_x(end_time)

        Try
            If (e_x > s_x) Then
                get_program_length = e_x - s_x
            End If
        Catch ex As Exception
            Write_Error("get_program_length", ex.Message)
        End Try
    End Function

    '位置から時間に変換する場合
    Public Shared Function get_x_time(ByVal x As Integer) As String
        ' Converts a horizontal pixel offset back to a time. Whole hours come from integer
        ' division by FormMain.OneHour_Width plus 5, so x = 0 is 05:00, and the remainder is
        ' scaled to minutes. With an hour width of 120, x = 390 gives hour 8 and 30 / 2 = 15
        ' minutes, that is 08:15. Hours of 24 and above are not folded back here.
        Dim int_hour As Integer = 0
        Dim int_min As Integer = 0
        get_x_time = ""
        Try
            int_hour = x \ FormMain.OneHour_Width + 5
            ' The division is floating-point, and storing it in the Integer rounds it to the
            ' nearest whole minute, with ties going to the even value.
            int_min = (x Mod FormMain.OneHour_Width) / (FormMain.OneHour_Width / 60)
            get_x_time = Right("0" + CStr(int_hour), 2) + ":" + Right("0" + CStr(int_min), 2)
        Catch exc As Exception
            Write_Error("get_x_time", exc.Message)
        End Try
    End Function

    Public Shared Function get_y_time(ByVal y As Integer) As String
        ' Vertical counterpart of get_x_time using FormMain.OneHour_Height. Hours of 24 or more
        ' are reduced by 24, so y equal to 20 hour-heights gives hour 25, shown as 01:00.
        Dim int_hour As Integer = 0
        Dim int_min As Integer = 0
        get_y_time = ""
        Try
            int_hour = y \ FormMain.OneHour_Height + 5
            int_min = (y Mod FormMain.OneHour_Height) / (FormMain.OneHour_Height / 60)
            If int_hour >= 24 Then
                int_hour = int_hour - 24
            End If
            get_y_time = Right("0" + CStr(int_hour), 2) + ":" + Right("0" + CStr(int_min), 2)
        Catch exc As Exception
            Write_Error("get_y_time", exc.Message)
        End Try
    End Function

    '文字列指定回数で改行を追加する
    Public Shared Function WordRap(ByVal str As String, ByVal Count As Integer) As String
        ' Inserts a carriage return each time Count characters have been placed on the current
        ' line: with Count 3, abcdef becomes abc, CR, def. Text that is Nothing, empty or only
        ' whitespace is returned unchanged, the Nothing case through the logged exception from
        ' Trim.
        Dim sb As New System.Text.StringBuilder()
        Dim tmp As Integer
        WordRap = str
        tmp = 0
        Try
            If Not str.Trim() = Nothing Then
                For Each c As Char In str
                    If tmp = Count Then
                        ' vbCr goes before c, so the character that overflows the line starts the
                        ' next line, and the increment below counts it there.
                        sb.Append(vbCr + c)
                        tmp = 0
                    ElseIf c = ControlChars.Cr Then
                        sb.Append(ControlChars.Cr)
                        ' A CR already in the text sets the counter to 0 before the increment, so
                        ' the CR itself counts as the first character of the new line.
                        tmp = 0
                    Else
                        sb.Append(c)
                    End If
                    tmp = tmp + 1
                Next
                WordRap = sb.ToString()
            End If
        Catch exc As Exception
            Write_Error("WordRap", exc.Message)
        End Try

    End Function

    ''' <summary>
    ''' ファイル名からメニュー表示名を取得する
    ''' </summary>
    ''' <param name="FilePath">String</param>
    ''' <param name="Flag">作品名の末尾にファイル名を付加するかどうか。</param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Shared Function Get_MenuName(ByVal FilePath As String, Optional ByVal Flag As Boolean = False) As String
        ' Looks for a .menu file with the same folder and base name as FilePath and uses only its
        ' first line as the display name. For movie.ts with a movie.menu whose first line is
        ' Title, the result is Title, or Title(movie) when Flag is True. A missing .menu file or
        ' an empty first line falls back to the base name, movie.
        Dim InStr_tmp As String = ""
        Get_MenuName = ""
        Try
            If File.Exists(IO.Path.GetDirectoryName(FilePath) + "\" + IO.Path.GetFileNameWithoutExtension(FilePath) + ".menu") Then
                Using fs = New FileStream(IO.Path.GetDirectoryName(FilePath) + "\" + IO.Path.GetFileNameWithoutExtension(FilePath) + ".menu", FileMode.OpenOrCreate, FileAccess.Read)
                    Using sr As IO.StreamReader = New IO.StreamReader(fs, FormMain.enc_jis)
                        ' At most one line is read, because Exit While leaves right after the
                        ' first ReadLine.
                        While Not sr.EndOfStream
                            InStr_tmp = sr.ReadLine
                            Exit While
                        End While
                    End Using
                End Using

                If InStr_tmp <> "" Then
                    If Flag Then
                        Get_MenuName = InStr_tmp + "(" + IO.Path.GetFileNameWithoutExtension(FilePath) + ")"
                    Else
                        Get_MenuName = InStr_tmp
                    End If
                Else
                    Get_MenuName = IO.Path.GetFileNameWithoutExtension(FilePath)
                End If

            Else
                Get_MenuName = IO.Path.GetFileNameWithoutExtension(FilePath)
            End If
        Catch ex As Exception
            Write_Error("Get_MenuName", ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Fuzzy test of whether two titles match. If the shorter normalized string occurs inside the
    ''' longer, the result is True. Otherwise short keywords stop early, and longer ones are cut
    ''' into runs of one character class. Each run of three or more characters is looked up in the
    ''' longer string, and the share found, times 100, is compared with Percent.
    ''' </summary>
    Public Shared Function Search_match(ByVal Str1 As String, ByVal Str2 As String, ByVal Percent As Integer) As Boolean
        Dim moji_tmp As String
        Dim match_cnt As Integer
        Dim all_match_cnt As Integer
        Dim i_tmp As Integer

        Dim chk_hira As Boolean
        Dim chk_kata As Boolean
        Dim chk_kanji As Boolean
        Dim chk_other As Boolean
        Dim chk_numstr As Boolean

        Dim moji_length_long As String
        Dim moji_length_short As String
        Dim keyword_disp As String
        keyword_disp = ""
        moji_length_long = ""
        moji_length_short = ""
        moji_tmp = ""
        all_match_cnt = 0
        match_cnt = 0
        i_tmp = 0
        chk_hira = False
        chk_kata = False
        chk_kanji = False
        chk_other = False
        chk_numstr = False
        Search_match = False
        Try
            ' Comparing a String with Nothing in VB is also True for an empty string. So an empty
            ' or Nothing Str1 counts as a match, while an empty Str2 with a non-empty Str1 does
            ' not.
            If Str1 = Nothing Or Str2 = Nothing Then
                If Str1 = Nothing Then
                    Search_match = True
                End If
                Exit Function
            End If
            '全て大文字に変換
            '半角カナ、小文字もすべて大文字に　→　半角英数に変換
            Str1 = StrConv(UCase(Str1), VbStrConv.Narrow, 1041).Replace(" ", "")
            Str2 = StrConv(UCase(Str2), VbStrConv.Narrow, 1041).Replace(" ", "")

            '短い方を検索キーワードに設定する
            If Str1.Length <= Str2.Length Then
                moji_length_long = Str1
                moji_length_short = Str2
                keyword_disp = Str1
            Else
                moji_length_long = Str2
                moji_length_short = Str1
                keyword_disp = Str2
            End If

            '先に、短い方の文字列が長い方に含まれていれば、一致とする
            If InStr(moji_length_short, moji_length_long) > 0 Then
                Search_match = True
                Exit Function
            End If

            '3文字未満なら判断対象外とする。
            If keyword_disp.Length <= 2 Then Exit Function

            '4文字までなら、先頭一致のみ判断とする。
            If keyword_disp.Length <= 4 Then
                ' Keywords of three or four characters that were not contained get no run-based
                ' scoring, and the check ends at this point.
                If InStr(moji_length_short, keyword_disp) = 1 Then
                    Search_match = True
                End If
                Exit Function 'チェックを終了する
            End If

            '60パーセントのヒット率があるか。
            If keyword_disp.Length / moji_length_short.Length <= 0.6 Then Exit Function 'チェックを終了する

            ' The ratio test just above lets only shorter strings of more than 60% of the longer
            ' length reach this loop: 7 against 10 continues, 6 against 10 stops.
            For Each moji_tmp3 As Char In keyword_disp
                ' Before each character is added, the run built so far is tested. Once it is
                ' longer than 8 characters and occurs in the remaining longer string, the result
                ' is True at once, with no percentage computed.
                If moji_tmp.Length > 8 Then
                    If InStr(moji_length_short, moji_tmp) > 0 Then
                        Search_match = True
                        '一致する場合
                        Exit Function 'チェックを終了する
                    End If
                End If
                ' A character of the same class as the previous one extends moji_tmp. A change of
                ' class closes the current run, scores it if it has at least three characters, and
                ' starts a new run with this character. Only A to Z counts as the letter class, so
                ' digits and symbols go to the last branch.
                If (Asc(moji_tmp3) >= Asc("A")) And (Asc(moji_tmp3) <= Asc("Z")) Then
                    If chk_numstr Then
                        moji_tmp = moji_tmp + moji_tmp3
                    Else
                        '数字から文字に変わった場合、カウンタを＋１する。
                        If moji_tmp.Length >= 3 Then
                            all_match_cnt = all_match_cnt + 1
                            ' all_match_cnt counts every scored run, whether it is found or not.
                            ' Runs of one or two characters are never counted at all.
                            i_tmp = InStr(moji_length_short, moji_tmp)
                            '　一致する単語を見つけたら、以降の一致確認の
                            If i_tmp > 0 And (moji_tmp <> "") Then
                                If moji_tmp.Length > 1 Then
                                    ' A found run increments match_cnt, and the longer string is
                                    ' cut to the text after that hit. Later runs must then appear
                                    ' further along, which keeps the runs in order.
                                    match_cnt = match_cnt + 1
                                    moji_length_short = Mid(moji_length_short, i_tmp + moji_tmp.Length, moji_length_short.Length - i_tmp + moji_tmp.Length)
                                End If
                            End If
                        End If
                        moji_tmp = moji_tmp3
                    End If
                    ' Exactly one class flag is True after each character; that flag decides
                    ' whether the next character extends or closes the run.
                    chk_numstr = True
                    chk_kanji = False
                    chk_kata = False
                    chk_hira = False
                    chk_other = False
                ElseIf (Asc(moji_tmp3) >= -31936) And (Asc(moji_tmp3) <= -31850) Then
                    '全角カタカナ(ァ～ヶ)
                    If chk_kata Then
                        ' This branch and the hiragana, kanji and other branches below repeat the
                        ' close, score and restart steps of the A-Z branch. Only the class flag
                        ' set afterwards differs, so a change to the scoring must be made in all
                        ' five places.
                        moji_tmp = moji_tmp + moji_tmp3
                    Else
                        '数字から文字に変わった場合、カウンタを＋１する。
                        If moji_tmp.Length >= 3 Then
                            all_match_cnt = all_match_cnt + 1
                            i_tmp = InStr(moji_length_short, moji_tmp)
                            '　一致する単語を見つけたら、以降の一致確認の
                            If i_tmp > 0 And (moji_tmp <> "") Then
                                If moji_tmp.Length > 1 Then
                                    match_cnt = match_cnt + 1
                                    moji_length_short = Mid(moji_length_short, i_tmp + moji_tmp.Length, moji_length_short.Length - i_tmp + moji_tmp.Length)
                                End If
                            End If
                        End If
                        moji_tmp = moji_tmp3
                    End If
                    chk_numstr = False
                    chk_kanji = False
                    chk_kata = True
                    chk_hira = False
                    chk_other = False
                ElseIf (Asc(moji_tmp3) >= -32097) And (Asc(moji_tmp3) <= -32015) Then
                    'ひらがな(ぁ～ん)
                    If chk_hira Then
                        moji_tmp = moji_tmp + moji_tmp3
                    Else
                        '数字から文字に変わった場合、カウンタを＋１する。
                        If moji_tmp.Length >= 3 Then
                            all_match_cnt = all_match_cnt + 1
                            i_tmp = InStr(moji_length_short, moji_tmp)
                            '　一致する単語を見つけたら、以降の一致確認の
                            If i_tmp > 0 And (moji_tmp <> "") Then
                                If moji_tmp.Length > 1 Then
                                    match_cnt = match_cnt + 1
                                    moji_length_short = Mid(moji_length_short, i_tmp + moji_tmp.Length, moji_length_short.Length - i_tmp + moji_tmp.Length)
                                End If
                            End If
                        End If
                        moji_tmp = moji_tmp3
                    End If
                    chk_numstr = False
                    chk_kanji = False
                    chk_kata = False
                    chk_hira = True
                    chk_other = False
                ElseIf (Asc(moji_tmp3) >= -30561) And (Asc(moji_tmp3) <= -949) Then
                    '漢字(亜～黑)
                    If chk_kanji Then
                        moji_tmp = moji_tmp + moji_tmp3
                    Else
                        '数字から文字に変わった場合、カウンタを＋１する。
                        If moji_tmp.Length >= 3 Then
                            all_match_cnt = all_match_cnt + 1
                            i_tmp = InStr(moji_length_short, moji_tmp)
                            '　一致する単語を見つけたら、以降の一致確認の
                            If i_tmp > 0 And (moji_tmp <> "") Then
                                If moji_tmp.Length > 1 Then
                                    match_cnt = match_cnt + 1
                                    moji_length_short = Mid(moji_length_short, i_tmp + moji_tmp.Length, moji_length_short.Length - i_tmp + moji_tmp.Length)
                                End If
                            End If
                        End If
                        moji_tmp = moji_tmp3
                    End If
                    chk_numstr = False
                    chk_kanji = True
                    chk_kata = False
                    chk_hira = False
                    chk_other = False
                Else
                    If chk_other Then
                        moji_tmp = moji_tmp + moji_tmp3
                    Else
                        '数字から文字に変わった場合、カウンタを＋１する。
                        If moji_tmp.Length >= 3 Then
                            all_match_cnt = all_match_cnt + 1
                            i_tmp = InStr(moji_length_short, moji_tmp)
                            '　一致する単語を見つけたら、以降の一致確認の
                            If i_tmp > 0 And (moji_tmp <> "") Then
                                If moji_tmp.Length > 1 Then
                                    match_cnt = match_cnt + 1
                                    moji_length_short = Mid(moji_length_short, i_tmp + moji_tmp.Length, moji_length_short.Length - i_tmp + moji_tmp.Length)
                                End If
                            End If
                        End If
                        moji_tmp = moji_tmp3
                    End If
                    chk_numstr = False
                    chk_kanji = False
                    chk_kata = False
                    chk_hira = False
                    chk_other = True
                End If
            Next

            ' The last run is scored after the loop because no change of class follows it. A hit
            ' here does not trim the longer string, since no search comes after it.
            If moji_tmp.Length >= 3 Then
                all_match_cnt = all_match_cnt + 1
                i_tmp = InStr(moji_length_short, moji_tmp)
                If i_tmp > 0 And (moji_tmp <> "") Then
                    match_cnt = match_cnt + 1
                End If
            End If

            ' Example: three scored runs with two found give 2 / 3 * 100, about 66.7, which passes
            ' a Percent of 60 but not 70. If no run was found, the result stays False even when
            ' Percent is 0.
            If all_match_cnt > 0 And match_cnt > 0 Then
                Search_match = ((match_cnt / all_match_cnt) * 100) >= Percent
            End If

        Catch exc As Exception
            Write_Error("Search_match", exc.Message)
        End Try

    End Function

    ''' <summary>
    ''' Each line is split at every comma and loaded by position into the nine columns, so the field
    ''' order in the file must match the column order here. SORT is an Integer column. A non-numeric
    ''' first field, or a line with more than nine fields, raises an exception, which is logged, and
    ''' Nothing is returned instead of a partial view.
    ''' </summary>
    Public Shared Function Read_dv_UserChannel(ByVal Path_User_Channel As String) As DataView
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim dv As DataView = Nothing
        Dim cells() As String
        Try
            dt.Columns.Add(New DataColumn("SORT", GetType(Integer)))
            dt.Columns.Add(New DataColumn("AREA_FILENAME", GetType(String)))
            dt.Columns.Add(New DataColumn("AREA_CODE", GetType(String)))
            dt.Columns.Add(New DataColumn("CHANNEL_FILENAME", GetType(String)))
            dt.Columns.Add(New DataColumn("CHANNEL_CODE", GetType(String)))
            dt.Columns.Add(New DataColumn("CHANNEL_NUM", GetType(String)))
            dt.Columns.Add(New DataColumn("CHANNEL_NAME", GetType(String)))
            dt.Columns.Add(New DataColumn("REMOCON_CODE", GetType(String)))
            dt.Columns.Add(New DataColumn("URL", GetType(String)))
            ' OpenOrCreate with read access creates a missing file empty, which gives an empty
            ' view rather than an error.
            Using fs = New FileStream(Path_User_Channel, FileMode.OpenOrCreate, FileAccess.Read)
                Using sr As IO.StreamReader = New IO.StreamReader(fs, FormMain.enc_jis)
                    Do While Not sr.EndOfStream
                        cells = sr.ReadLine.Split(",")
                        dr = dt.NewRow
                        dr.ItemArray = cells
                        dt.Rows.Add(dr)
                    Loop
                End Using
            End Using
            dv = New DataView(dt)
        Catch exc As Exception
            Write_Error("Read_dv_UserChannel", exc.Message)
        End Try

        Return dv
    End Function

    ''' <summary>
    ''' Builds one table from every .dat file whose name starts with TargetDay. When TargetDay is
    ''' empty, it reads each of the cmb_GetEpgDays days from the current broadcast day. Each row has
    ''' 21 columns: the file name, then 20 comma-separated fields in column order. A line with more
    ''' fields fails the whole read, which is logged, and Nothing is returned.
    ''' </summary>
    Public Shared Function Read_dv_Program(ByVal TargetDay As String, ByVal Path_Data_Epg As String) As DataView
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim dv As DataView = Nothing
        Dim cells() As String
        Try
            dt.Columns.Add(New DataColumn("FILE_NAME", GetType(String)))
            dt.Columns.Add(New DataColumn("ID", GetType(String)))
            dt.Columns.Add(New DataColumn("CHANNEL_FILENAME", GetType(String)))
            dt.Columns.Add(New DataColumn("CHANNEL_CODE", GetType(String)))
            dt.Columns.Add(New DataColumn("DATA_DATE_Y", GetType(String)))
            dt.Columns.Add(New DataColumn("DATA_DATE_M", GetType(String)))
            dt.Columns.Add(New DataColumn("DATA_DATE_D", GetType(String)))
            dt.Columns.Add(New DataColumn("START_TIME", GetType(String)))
            dt.Columns.Add(New DataColumn("END_TIME", GetType(String)))
            dt.Columns.Add(New DataColumn("TITLE", GetType(String)))
            dt.Columns.Add(New DataColumn("SUB_TITLE", GetType(String)))
            dt.Columns.Add(New DataColumn("DETAIL", GetType(String)))
            dt.Columns.Add(New DataColumn("GENRE", GetType(String)))
            dt.Columns.Add(New DataColumn("GENRE_SUB", GetType(String)))
            dt.Columns.Add(New DataColumn("ENCHO_FLAG", GetType(String)))
            dt.Columns.Add(New DataColumn("ICON_NEWENDREP", GetType(String)))
            dt.Columns.Add(New DataColumn("ICON_OTHER", GetType(String)))
            dt.Columns.Add(New DataColumn("URL", GetType(String)))
            dt.Columns.Add(New DataColumn("IEPG_URL", GetType(String)))
            dt.Columns.Add(New DataColumn("G_CODE", GetType(String)))
            dt.Columns.Add(New DataColumn("MEMO", GetType(String)))
            If TargetDay <> "" Then
                Dim ArrayList_tmp As ArrayList = New ArrayList()
                Dim line As String = ""
                ' The TargetDay*.dat pattern matches every file whose name begins with that
                ' yymmdd, so several files for the same day are merged into one table.
                Dim ary = IO.Directory.GetFiles(Path_Data_Epg, TargetDay + "*.dat")
                ArrayList_tmp.AddRange(ary)

                For Each ar_tmp As String In ArrayList_tmp
                    Using fs = New FileStream(ar_tmp, FileMode.OpenOrCreate, FileAccess.Read)
                        Using sr As IO.StreamReader = New IO.StreamReader(fs, FormMain.enc_jis)
                            Do While Not sr.EndOfStream
                                ' Prefixing the file name fills the FILE_NAME column, so the
                                ' file's own first field lands in ID.
                                line = IO.Path.GetFileName(ar_tmp) + "," + sr.ReadLine
                                cells = line.Split(",")
                                dr = dt.NewRow
                                dr.ItemArray = cells
                                dt.Rows.Add(dr)
                            Loop
                        End Using
                    End Using
                Next
            Else

                ' A cmb_GetEpgDays of zero or less reads no files and returns a view over the
                ' empty table.
                For i As Integer = 0 To FormMain.cls_Config.cmb_GetEpgDays - 1
                    Dim ArrayList_tmp As ArrayList = New ArrayList()
                    Dim line As String = ""

                    ' Before 05:00 the broadcast day is still the previous calendar date. So at
                    ' 02:00 the first day read is yesterday's yyMMdd, and later days count on from
                    ' it.
                    If DateAndTime.Now.Hour >= 0 And DateAndTime.Now.Hour <= 4 Then
                        TargetDay = Format(DateAndTime.Now.Date.AddDays(i - 1), "yyMMdd")
                    Else
                        TargetDay = Format(DateAndTime.Now.Date.AddDays(i), "yyMMdd")
                    End If

                    Dim ary = IO.Directory.GetFiles(Path_Data_Epg, TargetDay + "*.dat")
                    ArrayList_tmp.AddRange(ary)

                    For Each ar_tmp As String In ArrayList_tmp
                        Using fs = New FileStream(ar_tmp, FileMode.OpenOrCreate, FileAccess.Read)
                            Using sr As IO.StreamReader = New IO.StreamReader(fs, FormMain.enc_jis)
                                Do While Not sr.EndOfStream
                                    line = IO.Path.GetFileName(ar_tmp) + "," + sr.ReadLine
                                    cells = line.Split(",")
                                    dr = dt.NewRow
                                    dr.ItemArray = cells
                                    dt.Rows.Add(dr)
                                Loop
                            End Using
                        End Using
                    Next
                Next

            End If
            dv = New DataView(dt)
        Catch ex As Exception
            Write_Error("Read_dv_Program", ex.Message)
        End Try

        Return dv
    End Function

    ''' <summary>
    ''' EPG番組情報を一つのファイルから取得する
    ''' </summary>
    ''' <param name="Path_Data_Epg">全パス</param>
    ''' <returns>DataView(番組表)</returns>
    ''' <remarks></remarks>
    Public Shared Function Read_dv_Program(ByVal Path_Data_Epg As String) As DataView
        ' Single-file variant with the same 21 columns. A missing file returns Nothing instead of
        ' an empty view, and an exception is shown in a message box rather than written to the
        ' error log.
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim dv As DataView = Nothing
        Dim cells() As String
        Try
            dt.Columns.Add(New DataColumn("FILE_NAME", GetType(String)))
            dt.Columns.Add(New DataColumn("ID", GetType(String)))
            dt.Columns.Add(New DataColumn("CHANNEL_FILENAME", GetType(String)))
            dt.Columns.Add(New DataColumn("CHANNEL_CODE", GetType(String)))
            dt.Columns.Add(New DataColumn("DATA_DATE_Y", GetType(String)))
            dt.Columns.Add(New DataColumn("DATA_DATE_M", GetType(String)))
            dt.Columns.Add(New DataColumn("DATA_DATE_D", GetType(String)))
            dt.Columns.Add(New DataColumn("START_TIME", GetType(String)))
            dt.Columns.Add(New DataColumn("END_TIME", GetType(String)))
            dt.Columns.Add(New DataColumn("TITLE", GetType(String)))
            dt.Columns.Add(New DataColumn("SUB_TITLE", GetType(String)))
            dt.Columns.Add(New DataColumn("DETAIL", GetType(String)))
            dt.Columns.Add(New DataColumn("GENRE", GetType(String)))
            dt.Columns.Add(New DataColumn("GENRE_SUB", GetType(String)))
            dt.Columns.Add(New DataColumn("ENCHO_FLAG", GetType(String)))
            dt.Columns.Add(New DataColumn("ICON_NEWENDREP", GetType(String)))
            dt.Columns.Add(New DataColumn("ICON_OTHER", GetType(String)))
            dt.Columns.Add(New DataColumn("URL", GetType(String)))
            dt.Columns.Add(New DataColumn("IEPG_URL", GetType(String)))
            dt.Columns.Add(New DataColumn("G_CODE", GetType(String)))
            dt.Columns.Add(New DataColumn("MEMO", GetType(String)))

            If File.Exists(Path_Data_Epg) Then
                Using fs = New FileStream(Path_Data_Epg, FileMode.OpenOrCreate, FileAccess.Read)
                    Using sr As IO.StreamReader = New IO.StreamReader(fs, FormMain.enc_jis)
                        Do While Not sr.EndOfStream
                            cells = (IO.Path.GetFileName(Path_Data_Epg) + "," + sr.ReadLine).Split(",")
                            dr = dt.NewRow
                            dr.ItemArray = cells
                            dt.Rows.Add(dr)
                        Loop
                    End Using
                End Using
                dv = New DataView(dt)
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message, "例外エラー発生(Read_dv_Program)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return dv
    End Function

    Public Shared Function Read_dv_Reserved(ByVal Path_Data_Rec As String) As DataView
        ' Merges every .dat file in the reservation folder into one table of 21 columns: the file
        ' name first, then the line's 20 fields. A missing folder makes GetFiles throw inside the
        ' Try, so the failure is logged and Nothing is returned.
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim ArrayList_tmp As ArrayList = New ArrayList()
        Dim dv As DataView = Nothing
        Dim cells() As String
        Try
            dt.Columns.Add(New DataColumn("FILE_NAME", GetType(String)))
            dt.Columns.Add(New DataColumn("ID", GetType(String)))
            dt.Columns.Add(New DataColumn("CHANNEL_CODE", GetType(String)))
            dt.Columns.Add(New DataColumn("START_DATE_Y", GetType(String)))
            dt.Columns.Add(New DataColumn("START_DATE_M", GetType(String)))
            dt.Columns.Add(New DataColumn("START_DATE_D", GetType(String)))
            dt.Columns.Add(New DataColumn("END_DATE_Y", GetType(String)))
            dt.Columns.Add(New DataColumn("END_DATE_M", GetType(String)))
            dt.Columns.Add(New DataColumn("END_DATE_D", GetType(String)))
            dt.Columns.Add(New DataColumn("LOOP_DATE", GetType(String)))
            dt.Columns.Add(New DataColumn("START_TIME", GetType(String)))
            dt.Columns.Add(New DataColumn("END_TIME", GetType(String)))
            dt.Columns.Add(New DataColumn("TITLE", GetType(String)))
            dt.Columns.Add(New DataColumn("SUB_TITLE", GetType(String)))
            dt.Columns.Add(New DataColumn("DETAIL", GetType(String)))
            dt.Columns.Add(New DataColumn("COLOR", GetType(String)))
            dt.Columns.Add(New DataColumn("TUNER", GetType(String)))
            dt.Columns.Add(New DataColumn("PRIORITY", GetType(String)))
            dt.Columns.Add(New DataColumn("ENCHO_FLAG", GetType(String)))
            dt.Columns.Add(New DataColumn("RUN_FLAG", GetType(String)))
            dt.Columns.Add(New DataColumn("MEMO", GetType(String)))

            Dim line As String = ""

            Dim ary = IO.Directory.GetFiles(Path_Data_Rec, "*.dat")

            ArrayList_tmp.AddRange(ary)

            For Each ar_tmp As String In ArrayList_tmp
                Using fs = New FileStream(ar_tmp, FileMode.OpenOrCreate, FileAccess.Read)
                    Using sr As IO.StreamReader = New IO.StreamReader(fs, FormMain.enc_jis)
                        Do While Not sr.EndOfStream
                            line = IO.Path.GetFileName(ar_tmp) + "," + sr.ReadLine
                            cells = line.Split(",")
                            dr = dt.NewRow
                            dr.ItemArray = cells
                            dt.Rows.Add(dr)
                        Loop
                    End Using
                End Using
            Next
            dv = New DataView(dt)
        Catch exc As Exception
            Write_Error("Read_dv_Reserved", exc.Message)
        End Try

        Return dv
    End Function

    ''' <summary>
    ''' Copies each reservation and adds LOOP_DATE_SORT, which ranks the first weekday in LOOP_DATE
    ''' counted from today: today's weekday is 1 and yesterday's is 7. On a Wednesday, a LOOP_DATE
    ''' starting with 金 gets 3. Today here is the calendar weekday from Now, without the 05:00 shift
    ''' used in Read_dv_TodayReserved.
    ''' </summary>
    Public Shared Function Remake_dv_Reserved(ByVal dv_Reserved As DataView) As DataView
        Dim dt As New DataTable
        Dim dr As DataRow

        Dim week_str As String = ""
        Dim week_order As New Hashtable
        Dim week_i As Integer

        Dim dv As DataView = Nothing

        Try
            dt.Columns.Add(New DataColumn("FILE_NAME", GetType(String)))
            dt.Columns.Add(New DataColumn("ID", GetType(String)))
            dt.Columns.Add(New DataColumn("CHANNEL_CODE", GetType(String)))
            dt.Columns.Add(New DataColumn("START_DATE_Y", GetType(String)))
            dt.Columns.Add(New DataColumn("START_DATE_M", GetType(String)))
            dt.Columns.Add(New DataColumn("START_DATE_D", GetType(String)))
            dt.Columns.Add(New DataColumn("END_DATE_Y", GetType(String)))
            dt.Columns.Add(New DataColumn("END_DATE_M", GetType(String)))
            dt.Columns.Add(New DataColumn("END_DATE_D", GetType(String)))
            dt.Columns.Add(New DataColumn("LOOP_DATE", GetType(String)))
            dt.Columns.Add(New DataColumn("LOOP_DATE_SORT", GetType(String)))
            dt.Columns.Add(New DataColumn("START_TIME", GetType(String)))
            dt.Columns.Add(New DataColumn("END_TIME", GetType(String)))
            dt.Columns.Add(New DataColumn("TITLE", GetType(String)))
            dt.Columns.Add(New DataColumn("SUB_TITLE", GetType(String)))
            dt.Columns.Add(New DataColumn("DETAIL", GetType(String)))
            dt.Columns.Add(New DataColumn("COLOR", GetType(String)))
            dt.Columns.Add(New DataColumn("TUNER", GetType(String)))
            dt.Columns.Add(New DataColumn("PRIORITY", GetType(String)))
            dt.Columns.Add(New DataColumn("ENCHO_FLAG", GetType(String)))
            dt.Columns.Add(New DataColumn("RUN_FLAG", GetType(String)))
            dt.Columns.Add(New DataColumn("MEMO", GetType(String)))

            If dv_Reserved.Count > 0 Then

                For week_i = 0 To dv_Reserved.Count - 1
                    ' The rank table is cleared and filled again for every row. The Select Case
                    ' rotates the seven weekdays so that today's weekday is always 1.
                    week_order.Clear()
                    If dv_Reserved.Item(week_i).Row("LOOP_DATE").ToString() <> "" Then
                        ' Weekday(Now()) returns 1 for Sunday through 7 for Saturday, and
                        ' Weekday_Name turns that number into the kanji used as table keys.
                        Select Case Weekday_Name(Weekday(Now()))
                            Case "月"
                                week_order.Add("月", "1")
                                week_order.Add("火", "2")
                                week_order.Add("水", "3")
                                week_order.Add("木", "4")
                                week_order.Add("金", "5")
                                week_order.Add("土", "6")
                                week_order.Add("日", "7")
                            Case "火"
                                week_order.Add("火", "1")
                                week_order.Add("水", "2")
                                week_order.Add("木", "3")
                                week_order.Add("金", "4")
                                week_order.Add("土", "5")
                                week_order.Add("日", "6")
                                week_order.Add("月", "7")
                            Case "水"
                                week_order.Add("水", "1")
                                week_order.Add("木", "2")
                                week_order.Add("金", "3")
                                week_order.Add("土", "4")
                                week_order.Add("日", "5")
                                week_order.Add("月", "6")
                                week_order.Add("火", "7")
                            Case "木"
                                week_order.Add("木", "1")
                                week_order.Add("金", "2")
                                week_order.Add("土", "3")
                                week_order.Add("日", "4")
                                week_order.Add("月", "5")
                                week_order.Add("火", "6")
                                week_order.Add("水", "7")
                            Case "金"
                                week_order.Add("金", "1")
                                week_order.Add("土", "2")
                                week_order.Add("日", "3")
                                week_order.Add("月", "4")
                                week_order.Add("火", "5")
                                week_order.Add("水", "6")
                                week_order.Add("木", "7")
                            Case "土"
                                week_order.Add("土", "1")
                                week_order.Add("日", "2")
                                week_order.Add("月", "3")
                                week_order.Add("火", "4")
                                week_order.Add("水", "5")
                                week_order.Add("木", "6")
                                week_order.Add("金", "7")
                            Case "日"
                                week_order.Add("日", "1")
                                week_order.Add("月", "2")
                                week_order.Add("火", "3")
                                week_order.Add("水", "4")
                                week_order.Add("木", "5")
                                week_order.Add("金", "6")
                                week_order.Add("土", "7")
                        End Select
                        ' Only the first character of LOOP_DATE sets the rank, so a value naming
                        ' several days is ranked by the first day it lists.
                        week_str = week_order(Mid(dv_Reserved.Item(week_i).Item("LOOP_DATE"), 1, 1))
                    Else
                        ' Rows without LOOP_DATE get the string 0. A text sort on LOOP_DATE_SORT
                        ' therefore puts one-off reservations before repeating ones.
                        week_str = 0
                    End If

                    dr = dt.NewRow
                    dr("FILE_NAME") = dv_Reserved(week_i).Item("FILE_NAME")
                    dr("ID") = dv_Reserved(week_i).Item("ID")
                    dr("CHANNEL_CODE") = dv_Reserved(week_i).Item("CHANNEL_CODE")
                    dr("START_DATE_Y") = dv_Reserved(week_i).Item("START_DATE_Y")
                    dr("START_DATE_M") = dv_Reserved(week_i).Item("START_DATE_M")
                    dr("START_DATE_D") = dv_Reserved(week_i).Item("START_DATE_D")
                    dr("END_DATE_Y") = dv_Reserved(week_i).Item("END_DATE_Y")
                    dr("END_DATE_M") = dv_Reserved(week_i).Item("END_DATE_M")
                    dr("END_DATE_D") = dv_Reserved(week_i).Item("END_DATE_D")
                    dr("START_TIME") = dv_Reserved(week_i).Item("START_TIME")
                    dr("END_TIME") = dv_Reserved(week_i).Item("END_TIME")
                    dr("LOOP_DATE") = dv_Reserved(week_i).Item("LOOP_DATE")
                    dr("LOOP_DATE_SORT") = week_str
                    dr("TITLE") = dv_Reserved(week_i).Item("TITLE")
                    dr("SUB_TITLE") = dv_Reserved(week_i).Item("SUB_TITLE")
                    dr("DETAIL") = dv_Reserved(week_i).Item("DETAIL")
                    dr("COLOR") = dv_Reserved(week_i).Item("COLOR")
                    dr("TUNER") = dv_Reserved(week_i).Item("TUNER")
                    dr("PRIORITY") = dv_Reserved(week_i).Item("PRIORITY")
                    dr("ENCHO_FLAG") = dv_Reserved(week_i).Item("ENCHO_FLAG")
                    dr("RUN_FLAG") = dv_Reserved(week_i).Item("RUN_FLAG")
                    dr("MEMO") = dv_Reserved(week_i).Item("MEMO")
                    dt.Rows.Add(dr)
                Next
            End If
            ' An empty input still yields a view over an empty table. A Nothing input fails on
            ' Count, is logged under the label Read_dv_TodayReserved, and returns Nothing.
            dv = New DataView(dt)
        Catch exc As Exception
            Write_Error("Read_dv_TodayReserved", exc.Message)
        End Try
        Return dv
    End Function

    ''' <summary>
    ''' Keeps only the reservations in the current broadcast day, which runs from 05:00 to 04:59 on
    ''' the next calendar date. Repeating reservations are matched by the weekday kanji in LOOP_DATE
    ''' and one-off ones by their START_DATE fields. In both cases a start before 05:00 is checked
    ''' against the following calendar date.
    ''' </summary>
    Public Shared Function Read_dv_TodayReserved(ByVal dv_Reserved As DataView) As DataView
        Dim dt As New DataTable
        Dim dr As DataRow

        Dim TargetToday As Date
        Dim TodayOK As Boolean = False

        Dim dv As DataView = Nothing
        Try
            dt.Columns.Add(New DataColumn("FILE_NAME", GetType(String)))
            dt.Columns.Add(New DataColumn("ID", GetType(String)))
            dt.Columns.Add(New DataColumn("CHANNEL_CODE", GetType(String)))
            dt.Columns.Add(New DataColumn("START_DATE_Y", GetType(String)))
            dt.Columns.Add(New DataColumn("START_DATE_M", GetType(String)))
            dt.Columns.Add(New DataColumn("START_DATE_D", GetType(String)))
            dt.Columns.Add(New DataColumn("END_DATE_Y", GetType(String)))
            dt.Columns.Add(New DataColumn("END_DATE_M", GetType(String)))
            dt.Columns.Add(New DataColumn("END_DATE_D", GetType(String)))
            dt.Columns.Add(New DataColumn("LOOP_DATE", GetType(String)))
            dt.Columns.Add(New DataColumn("START_TIME", GetType(String)))
            dt.Columns.Add(New DataColumn("END_TIME", GetType(String)))
            dt.Columns.Add(New DataColumn("TITLE", GetType(String)))
            dt.Columns.Add(New DataColumn("SUB_TITLE", GetType(String)))
            dt.Columns.Add(New DataColumn("DETAIL", GetType(String)))
            dt.Columns.Add(New DataColumn("COLOR", GetType(String)))
            dt.Columns.Add(New DataColumn("TUNER", GetType(String)))
            dt.Columns.Add(New DataColumn("PRIORITY", GetType(String)))
            dt.Columns.Add(New DataColumn("ENCHO_FLAG", GetType(String)))
            dt.Columns.Add(New DataColumn("RUN_FLAG", GetType(String)))
            dt.Columns.Add(New DataColumn("MEMO", GetType(String)))

            If dv_Reserved.Count > 0 Then

                For i As Integer = 0 To dv_Reserved.Count - 1

                    TodayOK = False
                    ' Between 00:00 and 04:59 the broadcast day began yesterday, so TargetToday
                    ' moves back one day. At 02:00, a one-off reservation at 01:30 must carry
                    ' today's calendar date (TargetToday plus one), and one at 21:00 must carry
                    ' yesterday's.
                    If Now().Hour >= 0 And Now().Hour <= 4 Then
                        TargetToday = Now.AddDays(-1)
                    Else
                        TargetToday = Now.AddDays(0)
                    End If

                    If dv_Reserved.Item(i).Row("LOOP_DATE").ToString <> "" Then

                        ' START_TIME is compared as text, which orders zero-padded HH:MM
                        ' correctly: 04:59 sorts before 05:00, and 23:00 does not.
                        If dv_Reserved.Item(i).Row("START_TIME").ToString < "05:00" Then
                            ' disp_Week receives the DayOfWeek as its 0 to 6 number. InStr finds
                            ' that kanji anywhere in LOOP_DATE, so a value naming several days
                            ' matches on any of them.
                            If InStr(dv_Reserved.Item(i).Row("LOOP_DATE").ToString, disp_Week(TargetToday.AddDays(1).DayOfWeek)) > 0 Then
                                TodayOK = True
                            End If
                        Else
                            If InStr(dv_Reserved.Item(i).Row("LOOP_DATE").ToString, disp_Week(TargetToday.AddDays(0).DayOfWeek)) > 0 Then
                                TodayOK = True
                            End If
                        End If

                    Else

                        If dv_Reserved.Item(i).Row("START_TIME").ToString < "05:00" Then
                            ' Each date part is compared with a zero-padded format (yyyy, MM, dd),
                            ' so the stored fields must be padded the same way to match.
                            If dv_Reserved.Item(i).Row("START_DATE_Y").ToString = Format(TargetToday.AddDays(1), "yyyy") And _
                               dv_Reserved.Item(i).Row("START_DATE_M").ToString = Format(TargetToday.AddDays(1), "MM") And _
                               dv_Reserved.Item(i).Row("START_DATE_D").ToString = Format(TargetToday.AddDays(1), "dd") Then
                                TodayOK = True
                            End If
                        Else
                            If dv_Reserved.Item(i).Row("START_DATE_Y").ToString = Format(TargetToday.AddDays(0), "yyyy") And _
                               dv_Reserved.Item(i).Row("START_DATE_M").ToString = Format(TargetToday.AddDays(0), "MM") And _
                               dv_Reserved.Item(i).Row("START_DATE_D").ToString = Format(TargetToday.AddDays(0), "dd") Then
                                TodayOK = True
                            End If

                        End If

                    End If

                    If TodayOK Then

                        dr = dt.NewRow
                        dr("FILE_NAME") = dv_Reserved(i).Item("FILE_NAME")
                        dr("ID") = dv_Reserved(i).Item("ID")
                        dr("CHANNEL_CODE") = dv_Reserved(i).Item("CHANNEL_CODE")
                        dr("START_DATE_Y") = dv_Reserved(i).Item("START_DATE_Y")
                        dr("START_DATE_M") = dv_Reserved(i).Item("START_DATE_M")
                        dr("START_DATE_D") = dv_Reserved(i).Item("START_DATE_D")
                        dr("END_DATE_Y") = dv_Reserved(i).Item("END_DATE_Y")
                        dr("END_DATE_M") = dv_Reserved(i).Item("END_DATE_M")
                        dr("END_DATE_D") = dv_Reserved(i).Item("END_DATE_D")
                        dr("START_TIME") = dv_Reserved(i).Item("START_TIME")
                        dr("END_TIME") = dv_Reserved(i).Item("END_TIME")

                        dr("TITLE") = dv_Reserved(i).Item("TITLE")
                        dr("SUB_TITLE") = dv_Reserved(i).Item("SUB_TITLE")
                        dr("DETAIL") = dv_Reserved(i).Item("DETAIL")
                        dr("COLOR") = dv_Reserved(i).Item("COLOR")
                        dr("TUNER") = dv_Reserved(i).Item("TUNER")
                        dr("PRIORITY") = dv_Reserved(i).Item("PRIORITY")
                        dr("ENCHO_FLAG") = dv_Reserved(i).Item("ENCHO_FLAG")
                        dr("RUN_FLAG") = dv_Reserved(i).Item("RUN_FLAG")
                        dr("MEMO") = dv_Reserved(i).Item("MEMO")
                        dt.Rows.Add(dr)
                    End If

                Next
                ' The view is created only when the input has rows, so an empty input returns
                ' Nothing rather than an empty view.
                dv = New DataView(dt)
            End If
        Catch exc As Exception
            Write_Error("Read_dv_TodayReserved", exc.Message)
        End Try
        Return dv
    End Function

    'タグから指定正規表現に一致する文字列を取得する
    Public Shared Function Extension(ByVal strTag As String, ByVal strPattern As String) As String
        ' Scans the whole text and keeps group 1 of the last match, since each later match
        ' overwrites the result. With the pattern id=(\d+), the text id=1 id=2 gives 2. No match
        ' returns an empty string, and so does a pattern with no capturing group. Matching ignores
        ' case.
        Extension = ""
        Try
            Dim objMatch As Match
            Dim objRegex As New Regex(strPattern, RegexOptions.IgnoreCase Or RegexOptions.Compiled)
            objMatch = objRegex.Match(strTag)
            While objMatch.Success
                Extension = CStr(objMatch.Groups.Item(1).Value)
                objMatch = objMatch.NextMatch()
            End While
        Catch exc As Exception
            Write_Error("Extension", exc.Message)
        End Try
    End Function

    ''' <summary>
    ''' Encodes the Shift_JIS bytes of the text as Base64. Nothing is caught here, so a Nothing
    ''' argument or an unknown encoding throws to the caller.
    ''' </summary>
    Public Shared Function base64cnv(ByVal str As String) As String
        'バイトにデコード
        Dim bytDec As Byte() = System.Text.Encoding.GetEncoding("shift_jis").GetBytes(str)
        'base64にエンコード
        Dim enc As String = System.Convert.ToBase64String(bytDec)
        base64cnv = enc
    End Function


    ''' <summary>
    ''' Returns the MD5 digest of the text's ASCII bytes as 32 lowercase hex digits. Every non-ASCII
    ''' character encodes as ?, so texts that differ only in such characters hash the same.
    ''' </summary>
    Public Shared Function MD5_Hash(ByVal instr As String) As String
        Dim des As New System.Security.Cryptography.MD5CryptoServiceProvider
        Dim enc As Byte() = des.ComputeHash( _
            System.Text.Encoding.ASCII.GetBytes(instr))

        Dim sb As New System.Text.StringBuilder()
        For Each b As Byte In enc
            sb.Append(b.ToString("x2"))
        Next

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Reports whether an HTTP server at HostUrl answers within PingTimeOut milliseconds. Status
    ''' 200 and 401 both count as reachable.
    ''' </summary>
    Public Shared Function Net_Check(ByVal HostUrl As String, ByVal PingTimeOut As Integer) As Boolean
        Net_Check = False

        ' The request is created before the Try, so a malformed URL, or one whose scheme does not
        ' produce an HttpWebRequest, throws to the caller instead of returning False.
        Dim httpReq As System.Net.HttpWebRequest = DirectCast(System.Net.HttpWebRequest.Create(HostUrl), System.Net.HttpWebRequest)

        'TimeOutの時間を指定する（単位ミリ秒）
        httpReq.Timeout = PingTimeOut

        Dim httpRes As System.Net.HttpWebResponse = Nothing
        Try
            httpRes = DirectCast(httpReq.GetResponse(), System.Net.HttpWebResponse)
            ' 中断処理を行う！
            httpReq.Abort()
            ' A 401 makes GetResponse throw a WebException with ProtocolError instead of returning
            ' normally, so the same status test is repeated in the Catch branch.
            If httpRes.StatusCode = System.Net.HttpStatusCode.OK Or httpRes.StatusCode = System.Net.HttpStatusCode.Unauthorized Then
                Net_Check = True
            End If
            httpRes.GetResponseStream().Close()
        Catch e As System.Net.WebException
            ' Only protocol errors carry a response to inspect. Timeouts and connection failures
            ' leave the result False.
            If (e.Status = System.Net.WebExceptionStatus.ProtocolError) Then
                Dim httpWebResp As System.Net.HttpWebResponse = DirectCast(e.Response, System.Net.HttpWebResponse)
                If httpWebResp.StatusCode = System.Net.HttpStatusCode.OK Or httpWebResp.StatusCode = System.Net.HttpStatusCode.Unauthorized Then
                    Net_Check = True
                End If
                httpWebResp.Close()
            End If
        Finally
            If Not (httpRes Is Nothing) Then
                httpRes.Close()
                httpRes = Nothing
            End If
            If Not (httpReq Is Nothing) Then
                httpReq = Nothing
            End If
        End Try

    End Function

    ''' <summary>
    ''' The folder of the running executable. Both config.xml and ErrorLog.txt are resolved against
    ''' it.
    ''' </summary>
    Public Shared Function GetAssmblyDirecrtory() As String
        '実行ファイルパスの取得
        Dim path As String = My.Application.Info.DirectoryPath.ToString
        Return path
    End Function

    ''' <summary>
    ''' Delimiter文字列入力を解釈しSortedListを返す
    ''' </summary>
    ''' <param name="FilePath">string</param>
    ''' <param name="Delimiter">string</param>
    ''' <returns>SortedList</returns>
    ''' <remarks></remarks>
    Public Shared Function File_Parser(ByVal FilePath As String, ByVal Delimiter As String) As SortedList

        ' Reads key/value lines into a SortedList, keyed by the trimmed text before the first
        ' delimiter and kept in the list's default key order. Lines without the delimiter are
        ' skipped. When a key repeats, the first line wins. A missing file is created empty,
        ' giving an empty list.
        Dim FoundPos As Integer = 0
        Dim line As String = ""
        Dim list As New SortedList
        Try
            Using fs = New FileStream(FilePath, FileMode.OpenOrCreate, FileAccess.Read)
                Using sr As IO.StreamReader = New IO.StreamReader(fs, FormMain.enc_jis)
                    Do While Not sr.EndOfStream
                        line = sr.ReadLine
                        ' Only the first delimiter splits the line, so the value may contain the
                        ' delimiter again. For example, "a=b=c" gives key "a" and value "b=c".
                        ' Mid(line, FoundPos + 1) assumes a one-character delimiter.
                        FoundPos = InStr(line, Delimiter)

                        ' The # test uses the trimmed line, so indented comment lines are skipped
                        ' too. The key is cut from the untrimmed line and trimmed afterwards.
                        If Mid(line.Trim, 1, 1) <> "#" And FoundPos > 0 Then
                            ' The indexer returns Nothing for an absent key. This test is what
                            ' keeps the first value and stops Add from throwing on a duplicate.
                            If list.Item(Mid(line, 1, FoundPos - 1).Trim) Is Nothing Then
                                list.Add(Mid(line, 1, FoundPos - 1).Trim, Mid(line, FoundPos + 1).Trim)
                            End If
                        End If
                    Loop
                End Using
            End Using
        Catch ex As Exception
            Write_Error("File_Parser", ex.Message)
        End Try
        Return list
    End Function
    ''' <summary>
    ''' Same line rules as File_Parser, but into a Hashtable, so key order is not kept. Failures are
    ''' logged under the label File_Parser.
    ''' </summary>
    Public Shared Function File_Parser_Hash(ByVal FilePath As String, ByVal Delimiter As String) As Hashtable

        Dim FoundPos As Integer = 0
        Dim line As String = ""
        Dim list As New Hashtable
        Try
            Using fs = New FileStream(FilePath, FileMode.OpenOrCreate, FileAccess.Read)
                Using sr As IO.StreamReader = New IO.StreamReader(fs, FormMain.enc_jis)
                    Do While Not sr.EndOfStream
                        line = sr.ReadLine
                        FoundPos = InStr(line, Delimiter)

                        If Mid(line.Trim, 1, 1) <> "#" And FoundPos > 0 Then
                            If list.Item(Mid(line, 1, FoundPos - 1).Trim) Is Nothing Then
                                list.Add(Mid(line, 1, FoundPos - 1).Trim, Mid(line, FoundPos + 1).Trim)
                            End If
                        End If
                    Loop
                End Using
            End Using
        Catch ex As Exception
            Write_Error("File_Parser", ex.Message)
        End Try
        Return list
    End Function


    ''' <summary>
    ''' Delimiter文字列を含む複数ファイルを解釈しSortedListを返す
    ''' </summary>
    ''' <param name="DirectoryPath">string</param>
    ''' <param name="Delimiter">string</param>
    ''' <returns>SortedList</returns>
    ''' <remarks></remarks>
    Public Shared Function Files_Parser(ByVal DirectoryPath As String, ByVal Delimiter As String) As SortedList

        ' Applies the File_Parser rules to every .dat file in DirectoryPath, sharing one list, so
        ' a key seen in an earlier file is not replaced by a later one. GetFiles does not
        ' guarantee file order, and it runs before the Try, so a missing folder throws to the
        ' caller.
        Dim FoundPos As Integer = 0
        Dim line As String = ""
        Dim list As New SortedList
        Dim ArrayList_tmp As ArrayList = New ArrayList()

        Dim ary = IO.Directory.GetFiles(DirectoryPath, "*.dat")

        Try
            ArrayList_tmp.AddRange(ary)

            For Each ar_tmp As String In ArrayList_tmp
                Using fs = New FileStream(ar_tmp, FileMode.OpenOrCreate, FileAccess.Read)
                    Using sr As IO.StreamReader = New IO.StreamReader(fs, FormMain.enc_jis)
                        Do While Not sr.EndOfStream
                            line = sr.ReadLine
                            FoundPos = InStr(line, Delimiter)

                            If Mid(line.Trim, 1, 1) <> "#" And FoundPos > 0 Then
                                If list.Item(Mid(line, 1, FoundPos - 1).Trim) Is Nothing Then
                                    list.Add(Mid(line, 1, FoundPos - 1).Trim, Mid(line, FoundPos + 1).Trim)
                                End If
                            End If
                        Loop
                    End Using
                End Using
            Next

        Catch ex As Exception
            Write_Error("Files_Parser", ex.Message)
        End Try
        Return list
    End Function


    ''' <summary>
    ''' 文字列による色指定があればそれを返す
    ''' </summary>
    ''' <param name="RRGGBB">color_str</param>
    ''' <param name="Default_Color">指定がない場合初期カラー</param>
    ''' <returns>保存された色または指定がない場合初期カラー</returns>
    ''' <remarks></remarks>
    Public Shared Function Get_Color(ByVal RRGGBB As String, ByVal Default_Color As System.Drawing.Color) As System.Drawing.Color
        ' Parses six hex digits as red, green and blue. The &H prefix lets IsNumeric and CLng read
        ' each pair as hexadecimal, so FF8000 gives 255, 128, 0. A leading # is not removed here:
        ' #FF8000 has seven characters and returns Default_Color, as does any string that is not
        ' six valid hex digits.
        Dim Color_Red As String = ""
        Dim Color_Green As String = ""
        Dim Color_Blue As String = ""

        Get_Color = Default_Color
        Try
            If RRGGBB <> "" Then
                If RRGGBB.ToString.Length = 6 Then
                    Color_Red = "&H" + Mid(RRGGBB, 1, 2)
                    Color_Green = "&H" + Mid(RRGGBB, 3, 2)
                    Color_Blue = "&H" + Mid(RRGGBB, 5, 2)
                    If IsNumeric(Color_Red) And IsNumeric(Color_Green) And IsNumeric(Color_Blue) Then
                        Get_Color = System.Drawing.Color.FromArgb(CInt(CLng(Color_Red)), CInt(CLng(Color_Green)), CInt(CLng(Color_Blue)))
                    End If
                End If
            End If
        Catch ex As Exception
            Write_Error("Get_Color", ex.Message)
        End Try
    End Function

    Public Shared Function Check_Color(ByVal RRGGBB As String) As Boolean
        ' Validation counterpart of Get_Color. It strips every # first, so #FF8000 passes here
        ' although Get_Color returns Default_Color for it. A Nothing argument fails in Replace, is
        ' logged, and returns False.
        Dim Color_Red As String = ""
        Dim Color_Green As String = ""
        Dim Color_Blue As String = ""

        Check_Color = False
        Try
            RRGGBB = RRGGBB.Replace("#", "")

            If RRGGBB <> "" Then
                If RRGGBB.ToString.Length = 6 Then
                    Color_Red = "&H" + Mid(RRGGBB, 1, 2)
                    Color_Green = "&H" + Mid(RRGGBB, 3, 2)
                    Color_Blue = "&H" + Mid(RRGGBB, 5, 2)
                    If IsNumeric(Color_Red) And IsNumeric(Color_Green) And IsNumeric(Color_Blue) Then
                        Check_Color = True
                    End If
                End If
            End If
        Catch ex As Exception
            Write_Error("Check_Color", ex.Message)
        End Try
    End Function


    Public Shared Function Get_ColorStr(ByVal obj_Color As System.Drawing.Color) As String
        ' Goes through ToWin32, FromHtml and ToHtml, removes #, and, when exactly six characters
        ' remain, reverses the order of the three two-character pairs. Any other length returns an
        ' empty string. So does Color.Empty, which Nothing compares equal to.
        Dim ColorStr_tmp As String = ""
        Dim Keep_colorstr As String = ""
        If obj_Color = Nothing Then

        Else
            Keep_colorstr = System.Drawing.ColorTranslator.ToHtml(System.Drawing.ColorTranslator.FromHtml(System.Drawing.ColorTranslator.ToWin32(obj_Color))).Replace("#", "")
            If Keep_colorstr.Length = 6 Then
                ColorStr_tmp = Mid(Keep_colorstr, 5, 2) + Mid(Keep_colorstr, 3, 2) + Mid(Keep_colorstr, 1, 2)
            End If
        End If
        Return ColorStr_tmp
    End Function

    ''' <summary>
    ''' Takes 1 to 7 with Sunday as 1, the numbering of VB's Weekday function, while disp_Week
    ''' starts Sunday at 0. Any other value gives an empty string.
    ''' </summary>
    Public Shared Function Weekday_Name(ByVal str As Integer) As String
        Dim WeekdayName_tmp As String = ""
        Try
            Select Case str
                Case 1 : WeekdayName_tmp = "日"
                Case 2 : WeekdayName_tmp = "月"
                Case 3 : WeekdayName_tmp = "火"
                Case 4 : WeekdayName_tmp = "水"
                Case 5 : WeekdayName_tmp = "木"
                Case 6 : WeekdayName_tmp = "金"
                Case 7 : WeekdayName_tmp = "土"
            End Select
        Catch ex As Exception

        End Try
        Return WeekdayName_tmp
    End Function


    'フォルダが存在する場合はTRUE
    Public Shared Function Check_DirectoryExists(ByVal File_Path As String, ByVal NotExistCreate As Boolean) As Boolean
        ' Returns True when the folder exists or, with NotExistCreate, after creating it together
        ' with any missing parent folders. If creation fails, the error is logged and False is
        ' returned.
        Check_DirectoryExists = False
        Try
            If System.IO.Directory.Exists(File_Path) Then
                Check_DirectoryExists = True
            Else
                If NotExistCreate Then
                    System.IO.Directory.CreateDirectory(File_Path)
                    Check_DirectoryExists = True
                Else
                    Check_DirectoryExists = False
                End If
            End If
        Catch exc As Exception
            Write_Error("Check_DirectoryExists", exc.Message)
        End Try
    End Function

    Public Shared Sub HistorySave(ByVal KeyWord As String)
        ' Rewrites the keyword history with the new keyword on the first line, followed by the
        ' earlier lines. The old first line is dropped only when it equals the new keyword, so
        ' repeating the last search does not duplicate it, while equal lines further down are
        ' kept. Writing stops once 31 lines, the new keyword plus 30, have been written.
        Dim Read_String As String = ""
        Dim line_tmp As String = ""
        Dim i As Integer
        'Keyword_History.ini作成
        Try
            If File.Exists(FormMain.Path_Keyword_History) Then
                Using sr As New StreamReader(FormMain.Path_Keyword_History, FormMain.enc_jis)
                    Read_String = sr.ReadToEnd()
                End Using
                ' The file is deleted and rebuilt, so the StreamWriter's append flag starts from
                ' an empty file.
                File.Delete(FormMain.Path_Keyword_History)
            End If

            Using sr2 As New StreamWriter(FormMain.Path_Keyword_History, True, FormMain.enc_jis)
                sr2.WriteLine(KeyWord)
                i = 1
                If Read_String <> "" Then
                    'historyファイルの中身が１行空行なのを修正してみる。
                    Dim first_str_flag As Boolean = True

                    Using s As New System.IO.StringReader(Read_String)
                        '１行取得します
                        While s.Peek() > -1
                            ' A line count of 1 reads exactly one line into line_tmp, and Peek
                            ' stops the loop at the end of the text.
                            MoveLine(line_tmp, s, 1)
                            If first_str_flag Then
                                If line_tmp <> KeyWord Then
                                    sr2.WriteLine(line_tmp)
                                    i = i + 1
                                End If
                                first_str_flag = False
                            Else

                                sr2.WriteLine(line_tmp)
                                i = i + 1
                            End If
                            If i > 30 Then
                                Exit While
                            End If
                        End While
                    End Using
                End If
            End Using
        Catch exc As Exception
            Write_Error("HistorySave", exc.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads Line lines from the reader and leaves the last one in str. Past the end, ReadLine
    ''' yields Nothing. A Line of zero or less leaves str unchanged.
    ''' </summary>
    Public Shared Sub MoveLine(ByRef str As String, ByRef sr As System.IO.StringReader, ByVal Line As Integer)
        For i As Integer = 1 To Line
            str = sr.ReadLine
        Next
    End Sub

    ''' <summary>
    ''' Appends one line of time, place and message to ErrorLog.txt next to the executable, then
    ''' posts a notice on FormMain's status label. Failures inside the Try, including FormMain not
    ''' being open, are swallowed, so logging itself raises no new error to the caller.
    ''' </summary>
    Public Shared Sub Write_Error(ByVal Place As String, ByVal Mes As String)
        Dim p As String = GetAssmblyDirecrtory() + "\ErrorLog.txt"
        Dim line_tmp As String = ""
        Try
            ' Commas in the message become full-width commas and CRLF becomes a full-width space,
            ' keeping each entry on one comma-separated line. The timestamp comes from CStr(Now),
            ' so its format follows the current culture.
            line_tmp = CStr(DateAndTime.Now) + "," + Place + "," + Mes.Replace(",", "，").Replace(vbCrLf, "　")

            Using sr As New StreamWriter(p, True, FormMain.enc_jis)
                sr.WriteLine(line_tmp)
            End Using

            ' Application.OpenForms finds the form by its Name. When no such form is open, the
            ' cast yields Nothing and the failed update is dropped in the Catch.
            CType(Application.OpenForms("FormMain"), FormMain).ToolStripStatusLabel1.Text = CStr(DateAndTime.Now) + "：エラーが発生しました。「" + p + "」をご確認ください。"
        Catch ex As Exception

        End Try

    End Sub


End Class
