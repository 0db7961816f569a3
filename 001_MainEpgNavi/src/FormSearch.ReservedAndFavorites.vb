' Builds the search form's reservation table by matching each saved reservation against the
' programme guide and marking it with a status icon. It also handles the form's grid, list and
' button events. Keyword history, favourite keywords and the chase list are read from and written
' to text files in enc_jis. Every edit to the favourite or chase list rewrites its file at once,
' and SaveChase then reloads the chase list through Read_Chase so the list box rebinds. The chase
' and favourite double-clicks both go through Narrow, which filters dv_SearchProgram. TimeAdd is
' the shared helper that shifts "HH:MM" strings so reservation times can be compared within a
' one-minute window.
Imports System
Imports System.IO
Imports System.Collections
Imports ComponentFactory.Krypton.Toolkit
Partial Public Class FormSearch
    Inherits KryptonForm

#Region "予約済み更新"
    ''' <summary>
    ''' Builds a new table with one row per reservation, copying its fields and adding
    ''' RESERVED_ICON, YYYYMMDD and CHANNEL_NAME. dt_Copy is wrapped in a view only after the loop
    ''' finishes, so the caller gets either the full view or Nothing if any exception was logged.
    ''' </summary>
    Public Function ReMake_dv_Reserved() As DataView
        '予約済みデータセットを生成
        Dim dt_Copy As New DataTable '代入用データテーブル
        Dim dr_Copy As DataRow '代入用行
        Dim ary_id As New ArrayList
        ' ReserveFlg means title, start and end all matched; WarningFlg means at least the title
        ' matched. Both are reset for each reservation.
        Dim ReserveFlg As Boolean = False
        Dim WarningFlg As Boolean = False
        ' Set for each programme row when its broadcast date fits the reservation's weekly pattern
        ' or its one-off date.
        Dim blnFindFlg As Boolean = False
        Dim dv_Program As New DataView
        Dim dv_Reserved As New DataView
        Dim dv_ret As DataView = Nothing
        Dim i, c As Integer
        ' Channel code taken from a title-matched programme when the reservation has none; it
        ' feeds CHANNEL_NAME below.
        Dim FindChCode As String
        Try

            '予約済みデータセットスキーマ生成
            dt_Copy.Columns.Add(New DataColumn("FILE_NAME", GetType(String)))
            dt_Copy.Columns.Add(New DataColumn("ID", GetType(String)))

            dt_Copy.Columns.Add(New DataColumn("CHANNEL_CODE", GetType(String)))
            ' Holds the Image resource chosen after matching, not a path or a flag.
            dt_Copy.Columns.Add(New DataColumn("RESERVED_ICON", GetType(Image)))
            dt_Copy.Columns.Add(New DataColumn("RUN_FLAG", GetType(String)))

            dt_Copy.Columns.Add(New DataColumn("START_DATE_Y", GetType(String)))
            dt_Copy.Columns.Add(New DataColumn("START_DATE_M", GetType(String)))
            dt_Copy.Columns.Add(New DataColumn("START_DATE_D", GetType(String)))

            dt_Copy.Columns.Add(New DataColumn("END_DATE_Y", GetType(String)))
            dt_Copy.Columns.Add(New DataColumn("END_DATE_M", GetType(String)))
            dt_Copy.Columns.Add(New DataColumn("END_DATE_D", GetType(String)))

            dt_Copy.Columns.Add(New DataColumn("LOOP_DATE", GetType(String)))
            ' Filled with the weekly LOOP_DATE text or a "Y/M/D" start date, so the selection
            ' handler may receive either form.
            dt_Copy.Columns.Add(New DataColumn("YYYYMMDD", GetType(String)))

            dt_Copy.Columns.Add(New DataColumn("START_TIME", GetType(String)))
            dt_Copy.Columns.Add(New DataColumn("END_TIME", GetType(String)))

            dt_Copy.Columns.Add(New DataColumn("CHANNEL_NAME", GetType(String)))
            dt_Copy.Columns.Add(New DataColumn("TITLE", GetType(String)))
            dt_Copy.Columns.Add(New DataColumn("SUB_TITLE", GetType(String)))
            dt_Copy.Columns.Add(New DataColumn("DETAIL", GetType(String)))
            dt_Copy.Columns.Add(New DataColumn("COLOR", GetType(String)))

            dt_Copy.Columns.Add(New DataColumn("TUNER", GetType(String)))
            dt_Copy.Columns.Add(New DataColumn("PRIORITY", GetType(String)))
            dt_Copy.Columns.Add(New DataColumn("ENCHO_FLAG", GetType(String)))
            dt_Copy.Columns.Add(New DataColumn("MEMO", GetType(String)))

            ' All guide data and all reservations are loaded once before the loop; only
            ' dv_Program's RowFilter changes per reservation.
            dv_Program = Read_dv_Program("", GetAssmblyDirecrtory() & "\data\epg\")

            dv_Reserved = Read_dv_Reserved(GetAssmblyDirecrtory() & "\data\rec\")

            For c = 0 To dv_Reserved.Count - 1
                ReserveFlg = False
                WarningFlg = False
                dr_Copy = dt_Copy.NewRow
                dr_Copy("FILE_NAME") = dv_Reserved(c)("FILE_NAME")
                dr_Copy("ID") = dv_Reserved(c)("ID")
                dr_Copy("CHANNEL_CODE") = dv_Reserved(c)("CHANNEL_CODE")
                ' A reservation with a channel code scans only that channel's programmes. An empty
                ' code scans every channel, and the channel is then filled in from a match.
                If dv_Reserved(c)("CHANNEL_CODE") <> "" Then
                    dv_Program.RowFilter = "CHANNEL_CODE= '" & dv_Reserved(c)("CHANNEL_CODE") & "'"
                Else
                    dv_Program.RowFilter = ""
                End If
                ' Cleared per reservation so one row's guessed channel cannot carry over into the
                ' next.
                FindChCode = ""
                For i = 0 To dv_Program.Count - 1
                    blnFindFlg = False
                    '//////繰り返し設定ありの予約の場合////////////////////////////////////////////////////////////////////////////////
                    If dv_Reserved(c)("LOOP_DATE").ToString <> "" Then
                        ' Weekly reservation: the programme's date is built as "Y/M/D". If it
                        ' parses, the string disp_Week gives for its weekday is searched for in
                        ' LOOP_DATE. Dates that do not parse are skipped.
                        If IsDate(dv_Program(i)("DATA_DATE_Y") & "/" & dv_Program(i)("DATA_DATE_M") & "/" & dv_Program(i)("DATA_DATE_D")) Then
                            If InStr(dv_Reserved(c)("LOOP_DATE"), disp_Week(CDate(dv_Program(i)("DATA_DATE_Y") & "/" & dv_Program(i)("DATA_DATE_M") & "/" & dv_Program(i)("DATA_DATE_D")).DayOfWeek)) > 0 Then
                                blnFindFlg = True
                            End If
                        End If
                    Else
                        '//////繰り返し設定なしの予約の場合////////////////////////////////////////////////////////////////////////////////
                        If dv_Reserved(c)("START_DATE_Y") = dv_Program(i)("DATA_DATE_Y") And dv_Reserved(c)("START_DATE_M") = dv_Program(i)("DATA_DATE_M") And dv_Reserved(c)("START_DATE_D") = dv_Program(i)("DATA_DATE_D") Then
                            ' One-off reservation: year, month and day must each equal the
                            ' programme's date fields.
                            blnFindFlg = True
                        End If
                    End If
                    If blnFindFlg Then
                        If InStr(dv_Reserved(c)("TITLE"), "青い文学") > 0 Then
                            blnFindFlg = True
                        End If

                        '//////タイトル一致の場合////////////////////////////////////////////////////////////////////////////////////////
                        If Search_match(dv_Reserved(c)("TITLE"), dv_Program(i)("TITLE"), 50) Then
                            ' A title match alone sets WarningFlg, even when the times then
                            ' differ.
                            WarningFlg = True
                            '//////時間一致の場合//////////////////////////////////////////////////////////////////////////////////////
                            '開始時刻の1分前と後の時間と開始時刻　及び　終了時刻の1分前と後の時間　と終了時刻を比較し一致すれば対象とする
                            If (TimeAdd(dv_Reserved(c)("START_TIME"), -1) <= TimeAdd(dv_Program(i)("START_TIME"), 0) And _
                                TimeAdd(dv_Reserved(c)("START_TIME"), 1) >= TimeAdd(dv_Program(i)("START_TIME"), 0)) AndAlso _
                               (TimeAdd(dv_Reserved(c)("END_TIME"), -1) <= TimeAdd(dv_Program(i)("END_TIME"), 0) And _
                                TimeAdd(dv_Reserved(c)("END_TIME"), 1) >= TimeAdd(dv_Program(i)("END_TIME"), 0)) Then
                                ' TimeAdd returns zero-padded "HH:MM", so string comparison orders
                                ' times correctly. For example, a reserved start of "21:00" gives
                                ' the window "20:59".."21:01", and a programme start of "21:01"
                                ' falls inside it. Times from 00 to 04 become 24 to 28, so a
                                ' programme ending "00:30" compares as "24:30" after evening
                                ' times.
                                ReserveFlg = True
                                If dv_Reserved(c)("CHANNEL_CODE") <> "" Then
                                    ' The first full match ends the scan, and the reservation's
                                    ' own channel is kept.
                                    Exit For
                                Else
                                    ' With no reserved channel, the fully matched programme
                                    ' supplies the channel for both the row and the CHANNEL_NAME
                                    ' lookup.
                                    FindChCode = dv_Program(i)("CHANNEL_CODE")
                                    dr_Copy("CHANNEL_CODE") = dv_Program(i)("CHANNEL_CODE")
                                    Exit For
                                End If
                            Else
                                '//////CHコードが無い場合////////////////////////////////////////////////////////////////////////
                                '一致候補のCHコードを入れておく
                                If dv_Reserved(c)("CHANNEL_CODE") = "" Then
                                    ' A title-only match records its channel as a candidate. A
                                    ' later title match overwrites it, and a full match replaces
                                    ' it before the loop exits.
                                    FindChCode = dv_Program(i)("CHANNEL_CODE")
                                    dr_Copy("CHANNEL_CODE") = dv_Program(i)("CHANNEL_CODE")
                                End If
                            End If
                        End If
                    End If
                Next

                If ReserveFlg Then
                    ' Only a full match gets the ok icon. A title-only match and no match both get
                    ' the warning resource.
                    dr_Copy("RESERVED_ICON") = My.Resources.ok
                ElseIf WarningFlg Then
                    dr_Copy("RESERVED_ICON") = My.Resources.warning
                Else
                    dr_Copy("RESERVED_ICON") = My.Resources.warning
                End If

                If dv_Reserved(c)("RUN_FLAG") = "True" Then
                    ' Only the exact text "True" is kept; every other value is stored as "False".
                    dr_Copy("RUN_FLAG") = dv_Reserved(c)("RUN_FLAG")
                Else
                    dr_Copy("RUN_FLAG") = "False"
                End If
                dr_Copy("START_DATE_Y") = dv_Reserved(c)("START_DATE_Y")
                dr_Copy("START_DATE_M") = dv_Reserved(c)("START_DATE_M")
                dr_Copy("START_DATE_D") = dv_Reserved(c)("START_DATE_D")
                dr_Copy("END_DATE_Y") = dv_Reserved(c)("END_DATE_Y")
                dr_Copy("END_DATE_M") = dv_Reserved(c)("END_DATE_M")
                dr_Copy("END_DATE_D") = dv_Reserved(c)("END_DATE_D")
                dr_Copy("LOOP_DATE") = dv_Reserved(c)("LOOP_DATE")
                If dv_Reserved(c)("LOOP_DATE").ToString <> "" Then
                    ' Weekly reservations show their weekday pattern here instead of a date.
                    dr_Copy("YYYYMMDD") = dv_Reserved(c)("LOOP_DATE")
                Else
                    dr_Copy("YYYYMMDD") = dv_Reserved(c)("START_DATE_Y") & "/" & dv_Reserved(c)("START_DATE_M") & "/" & dv_Reserved(c)("START_DATE_D")
                End If

                dr_Copy("START_TIME") = dv_Reserved(c)("START_TIME")
                dr_Copy("END_TIME") = dv_Reserved(c)("END_TIME")
                If dv_Reserved(c)("CHANNEL_CODE") <> "" Then
                    ' The channel name is looked up in hash_Channel by the reservation's own code
                    ' or, failing that, by the code found during matching.
                    dr_Copy("CHANNEL_NAME") = hash_Channel(dv_Reserved(c)("CHANNEL_CODE"))
                Else
                    dr_Copy("CHANNEL_NAME") = hash_Channel(FindChCode)
                End If
                dr_Copy("TITLE") = dv_Reserved(c)("TITLE")
                dr_Copy("SUB_TITLE") = dv_Reserved(c)("SUB_TITLE")
                dr_Copy("DETAIL") = dv_Reserved(c)("DETAIL")
                dr_Copy("COLOR") = dv_Reserved(c)("COLOR")
                dr_Copy("TUNER") = dv_Reserved(c)("TUNER")
                dr_Copy("PRIORITY") = dv_Reserved(c)("PRIORITY")
                dr_Copy("ENCHO_FLAG") = dv_Reserved(c)("ENCHO_FLAG")
                dr_Copy("MEMO") = dv_Reserved(c)("MEMO")
                dt_Copy.Rows.Add(dr_Copy)
            Next

            dv_ret = New DataView(dt_Copy)

        Catch ex As Exception
            ' Logs the error; dv_ret is still Nothing here, so the caller receives Nothing.
            Write_Error("ReMake_dv_Reserved", ex.Message)
        End Try
        Return dv_ret
    End Function
#End Region

#Region "rdb_Intelligent_CheckedChanged"
    '**********************************************************************************
    '*　関数名　：rdb_Intelligent_CheckedChanged
    '*　機能　　：曖昧検索　チェック時
    '*　備考　　：
    '**********************************************************************************
    Private Sub rdb_Intelligent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_Intelligent.CheckedChanged
        If rdb_Intelligent.Checked Then
            ' The fuzzy-search amount control is usable only while the fuzzy-search option is
            ' checked.
            nud_Intelligent.Enabled = True
        Else
            nud_Intelligent.Enabled = False
        End If
    End Sub
#End Region

#Region "番組表選択時"
    '**********************************************************************************
    '*　関数名　：dgr_Program_SelectionChanged
    '*　機能　　：番組表選択時
    '*　備考　　：
    '**********************************************************************************
    Private Sub dgr_Program_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgr_Program.SelectionChanged
        Dim st_Description As String = ""
        Dim str_YYYYMMDD As String = ""

        Try
            ' Builds the description box text: date, time range, the HourTime result in brackets,
            ' channel, title, an optional subtitle and detail, then genre.
            If dgr_Program.SelectedRows.Count > 0 Then
                If dgr_Program.SelectedRows(0).Selected Then

                    ' A YYYYMMDD that parses as a date is shown with its weekday, e.g.
                    ' "2000/01/03(月)" under a Japanese culture. Any other text is shown unchanged.
                    If IsDate(dgr_Program.SelectedRows(0).Cells("YYYYMMDD").Value.ToString) Then
                        str_YYYYMMDD = Format(CDate(dgr_Program.SelectedRows(0).Cells("YYYYMMDD").Value.ToString), "yyyy/MM/dd(ddd)")
                    Else
                        str_YYYYMMDD = dgr_Program.SelectedRows(0).Cells("YYYYMMDD").Value.ToString
                    End If
                    st_Description = str_YYYYMMDD & "　"
                    st_Description = st_Description & dgr_Program.SelectedRows(0).Cells("START_TIME").Value.ToString & "～" & _
                                                      dgr_Program.SelectedRows(0).Cells("END_TIME").Value.ToString & "　"
                    st_Description = st_Description & "[" & HourTime(dgr_Program.SelectedRows(0).Cells("START_TIME").Value.ToString, dgr_Program.SelectedRows(0).Cells("END_TIME").Value.ToString) & "]　"
                    st_Description = st_Description & dgr_Program.SelectedRows(0).Cells("CHANNEL_NAME").Value.ToString & vbCrLf
                    st_Description = st_Description & dgr_Program.SelectedRows(0).Cells("TITLE").Value.ToString & vbCrLf

                    ' ToString on a cell whose Value is Nothing throws. The Catch logs it, and the
                    ' box keeps its previous text.
                    If dgr_Program.SelectedRows(0).Cells("SUB_TITLE").Value.ToString() <> "" Then
                        st_Description = st_Description & dgr_Program.SelectedRows(0).Cells("SUB_TITLE").Value.ToString & vbCrLf
                    End If

                    If dgr_Program.SelectedRows(0).Cells("DETAIL").Value.ToString() <> "" Then
                        st_Description = st_Description & dgr_Program.SelectedRows(0).Cells("DETAIL").Value.ToString & vbCrLf
                    End If

                    ' Genre and sub-genre are joined with no separator between them.
                    st_Description = st_Description & dgr_Program.SelectedRows(0).Cells("GENRE").Value.ToString & dgr_Program.SelectedRows(0).Cells("GENRE_SUB").Value.ToString & vbCrLf

                    txt_Description.Text = st_Description
                End If
            End If

        Catch ex As Exception
            Write_Error("dgr_Program_SelectionChanged", ex.Message)
        End Try
    End Sub
#End Region

#Region "予約表更新時"
    '**********************************************************************************
    '*　関数名　：dgr_Reserved_SelectionChanged
    '*　機能　　：予約済み表更新時
    '*　備考　　：
    '**********************************************************************************
    Private Sub dgr_Reserved_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgr_Reserved.SelectionChanged
        Dim st_Description As String = ""
        Try
            If dgr_Reserved.SelectedRows.Count > 0 Then
                If dgr_Reserved.SelectedRows(0).Selected Then
                    ' The reservation grid uses R_-prefixed column names. Tuner and priority go on
                    ' the first line, and no genre line is added.
                    st_Description = dgr_Reserved.SelectedRows(0).Cells("R_RESERVE_DAY").Value.ToString & "　"
                    st_Description = st_Description & dgr_Reserved.SelectedRows(0).Cells("R_START_TIME").Value.ToString & "～" & _
                        dgr_Reserved.SelectedRows(0).Cells("R_END_TIME").Value.ToString & "　"
                    st_Description = st_Description & dgr_Reserved.SelectedRows(0).Cells("R_CHANNEL_NAME").Value.ToString & "　"
                    st_Description = st_Description & dgr_Reserved.SelectedRows(0).Cells("R_TUNER").Value.ToString & "　"
                    st_Description = st_Description & dgr_Reserved.SelectedRows(0).Cells("R_PRIORITY").Value.ToString & vbCrLf
                    st_Description = st_Description & dgr_Reserved.SelectedRows(0).Cells("R_TITLE").Value.ToString & vbCrLf

                    If dgr_Reserved.SelectedRows(0).Cells("R_SUB_TITLE").Value.ToString() <> "" Then
                        st_Description = st_Description & dgr_Reserved.SelectedRows(0).Cells("R_SUB_TITLE").Value.ToString & vbCrLf
                    End If

                    If dgr_Reserved.SelectedRows(0).Cells("R_DETAIL").Value.ToString() <> "" Then
                        st_Description = st_Description & dgr_Reserved.SelectedRows(0).Cells("R_DETAIL").Value.ToString & vbCrLf
                    End If

                    txt_Description.Text = st_Description
                End If
            End If

        Catch ex As Exception
            Write_Error("dgr_Reserved_SelectionChanged", ex.Message)
        End Try
    End Sub
#End Region

#Region "キーワード入力履歴読込"
    Private Sub Read_KeywordHistory()
        Try
            ' The combo box is cleared and refilled only when the file exists; a missing file
            ' leaves its items unchanged.
            If File.Exists(Path_Keyword_History) Then
                cmb_Keyword.Items.Clear()
                Using objSR As New StreamReader(Path_Keyword_History, enc_jis)
                    Dim str_line As String = ""
                    While objSR.Peek() > -1
                        ' Lines are read in batches of ten until Peek reports end of file, so
                        ' there is no cap on the count. Past the end, ReadLine returns Nothing,
                        ' which VB compares equal to "", so trailing reads and blank lines are
                        ' skipped.
                        For i As Integer = 0 To 9
                            str_line = objSR.ReadLine
                            If str_line <> "" Then
                                ' History entries are added untrimmed, unlike favourites.
                                cmb_Keyword.Items.Add(str_line)

                            End If
                        Next
                    End While
                End Using
            End If

        Catch ex As Exception
            Write_Error("Read_KeywordHistory", ex.Message)
        End Try
    End Sub
#End Region

#Region "キーワードお気に入り読込"
    Private Sub Read_KeywordFavorite()
        Try
            ' Same batched read as the keyword history, but each favourite is trimmed before it is
            ' added.
            If File.Exists(Path_Keyword_Favorite) Then
                lst_Favorite.Items.Clear()
                Using objSR As New StreamReader(Path_Keyword_Favorite, enc_jis)
                    Dim str_line As String = ""
                    While objSR.Peek() > -1

                        For i As Integer = 0 To 9
                            str_line = objSR.ReadLine
                            If str_line <> "" Then
                                lst_Favorite.Items.Add(str_line.Trim)

                            End If
                        Next
                    End While
                End Using
            End If

        Catch ex As Exception
            Write_Error("Read_KeywordFavorite", ex.Message)
        End Try
    End Sub
#End Region

#Region "キーワードお気に入り保存"
    ''' <summary>
    ''' Rewrites keyword_favorite.txt from lst_Favorite, one keyword a line, which FormMain's
    ''' search bar (登) and Read_KeywordFavorite read back.
    ''' </summary>
    Private Sub SaveKeyword()
        Try
            ' Overwrites the file (append is False) in list order; an empty list leaves an empty
            ' file.
            Using sw As New StreamWriter(Path_Keyword_Favorite, False, enc_jis)
                For i As Integer = 0 To lst_Favorite.Items.Count - 1
                    sw.Write(lst_Favorite.Items(i).ToString & vbCrLf)
                Next
            End Using
        Catch ex As Exception
            Write_Error("SaveKeyword", ex.Message)
        End Try
    End Sub
#End Region

#Region "読込"
    Private Sub Read_Chase()
        Dim st_line As String = ""

        Try
            '追跡リスト ファイル存在する
            If File.Exists(Path_Program_Chase) Then
                'Read配列クリア
                ary_ChaseList.Clear()
                Using objSR As New StreamReader(Path_Program_Chase, enc_jis)
                    st_line = ""
                    While objSR.Peek() > -1
                        st_line = objSR.ReadLine
                        If st_line <> "" Then
                            ' Field 1 after the comma split becomes the display text, and the
                            ' whole trimmed line becomes the Value. A line without a comma throws,
                            ' and the Catch then leaves the list partly refilled and lst_Chase not
                            ' rebound.
                            ary_ChaseList.Add(New ChaseList(st_line.Trim.Split(","c)(1), st_line.Trim))
                        End If
                    End While
                End Using

                ' Clearing DataSource first forces a rebind, since ary_ChaseList is the same
                ' ArrayList instance every time.
                lst_Chase.DataSource = Nothing
                lst_Chase.DataSource = ary_ChaseList
                lst_Chase.DisplayMember = "Display"
                lst_Chase.ValueMember = "Value"

            End If
        Catch ex As Exception
            Write_Error("Read_Chase", ex.Message)
        End Try
    End Sub
#End Region

#Region "時刻加減算"
    ''' <summary>
    ''' Shifts an "HH:MM" string by AddMin minutes and returns "" for any input that is not five
    ''' characters or not numeric. Only one hour of carry is applied, so the callers' -1, 0 and +1
    ''' stay valid. For example, TimeAdd("00:59", 1) first remaps the hour to "24:59", then MM
    ''' becomes 60 and the result is "25:00".
    ''' </summary>
    Public Shared Function TimeAdd(ByVal HHMM As String, ByVal AddMin As Integer) As String
        TimeAdd = ""
        Try
            If HHMM.Length <> 5 Then
                Exit Try
            End If
            Dim str_HH As String = ""
            Dim HH As Integer
            Dim str_MM As String = ""
            Dim MM As Integer
            str_HH = Mid(HHMM, 1, 2)
            If Not IsNumeric(str_HH) Then
                Exit Try
            End If
            HH = CInt(str_HH)
            ' Hours 0 to 4 are moved to 24 to 28, e.g. "03:10" becomes "27:10", so late-night
            ' times sort after the previous evening's.
            If HH <= 4 Then
                HHMM = Strings.Right("0" & CStr(HH + 24), 2) & Mid(HHMM, 3, 3)
            End If
            str_HH = Mid(HHMM, 1, 2)
            If Not IsNumeric(str_HH) Then
                Exit Try
            End If
            HH = CInt(str_HH)
            str_MM = Mid(HHMM, 4, 2)
            If Not IsNumeric(str_MM) Then
                Exit Try
            End If
            MM = CInt(str_MM)

            MM = MM + AddMin
            If MM >= 60 Then
                ' Minute overflow carries into the hour without wrapping, e.g. "28:59" plus 1
                ' gives "29:00".
                TimeAdd = Strings.Right("0" & CStr(HH + 1), 2) & ":" & Strings.Right("0" & CStr(MM - 60), 2)
                Exit Try
            End If
            If MM < 0 Then
                ' Minute underflow borrows an hour, e.g. "21:00" minus 1 gives "20:59".
                TimeAdd = Strings.Right("0" & CStr(HH - 1), 2) & ":" & Strings.Right("0" & CStr(MM + 60), 2)
                Exit Try
            End If
            TimeAdd = Strings.Right("0" & CStr(HH), 2) & ":" & Strings.Right("0" & CStr(MM), 2)
        Catch ex As Exception
            Write_Error("TimeAdd", ex.Message)
        End Try

    End Function
#End Region

#Region "ジャンル変更時"
    '**********************************************************************************
    '*　関数名　：cmb_Genre_SelectedIndexChanged
    '*　機能　　：ジャンル変更時
    '*　備考　　：
    '**********************************************************************************
    Private Sub cmb_Genre_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Genre.SelectedIndexChanged
        Try
            '小ジャンルデータ変更
            cmb_GenreSub.Items.Clear()
            cmb_GenreSub.Items.Add("")

            ' With no main genre selected, Items(-1) throws and the Catch logs it, leaving only
            ' the blank entry.
            dv_Genre_Sub.RowFilter = "GENRE_MAIN = '" & cmb_Genre.Items(cmb_Genre.SelectedIndex).ToString & "'"
            For tmp_Cnt As Integer = 0 To dv_Genre_Sub.Count - 1
                If dv_Genre_Sub(tmp_Cnt)("GENRE_SUB").ToString.Trim <> "" Then
                    cmb_GenreSub.Items.Add(dv_Genre_Sub(tmp_Cnt)("GENRE_SUB"))
                End If
            Next

        Catch ex As Exception
            Write_Error("cmb_Genre_SelectedIndexChanged", ex.Message)
        End Try
    End Sub
#End Region

#Region "お気に入り追加"
    Private Sub btn_FavoriteAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_FavoriteAdd.Click
        Try
            ' The dialog is disposed after each use, so any later click builds a new one.
            If frm_Keyword.IsDisposed Then
                frm_Keyword = New FormKeyword
            End If

            If frm_Keyword.ShowDialog = Windows.Forms.DialogResult.OK Then
                If frm_Keyword.txt_Keyword.Text.Trim <> "" Then
                    ' The keyword is trimmed and added without a duplicate check, then the file is
                    ' rewritten at once.
                    lst_Favorite.Items.Add(frm_Keyword.txt_Keyword.Text.Trim)
                    SaveKeyword()

                End If
            End If
            frm_Keyword.Dispose()

        Catch ex As Exception
            Write_Error("btn_FavoriteAdd_Click", ex.Message)
        End Try
    End Sub
#End Region

#Region "お気に入り削除"
    Private Sub btn_FavoriteDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_FavoriteDel.Click
        Try
            ' Both checks are needed because SelectedIndex is -1 when nothing is selected.
            If lst_Favorite.Items.Count > 0 AndAlso lst_Favorite.SelectedIndex >= 0 Then
                lst_Favorite.Items.RemoveAt(lst_Favorite.SelectedIndex)

                SaveKeyword()
            End If

        Catch ex As Exception
            Write_Error("btn_FavoriteDel_Click", ex.Message)
        End Try
    End Sub
#End Region

#Region "追跡・お気に入り"
    Private Sub btn_ChaseDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ChaseDel.Click
        If lst_Chase.SelectedIndex < 0 Then Exit Sub
        ' lst_Chase is bound to ary_ChaseList, so the selected index addresses the same entry in
        ' the ArrayList.
        ary_ChaseList.RemoveAt(lst_Chase.SelectedIndex)
        SaveChase()
    End Sub

    ''' <summary>
    ''' Rewrites program_chase.txt from ary_ChaseList, one "CHANNEL_CODE,TITLE" a line as the
    ''' guide's SaveChase writes it, and shows the list again.
    ''' </summary>
    Private Sub SaveChase()
        Try
            Using sw As New StreamWriter(Path_Program_Chase, False, enc_jis)
                For Each chase As ChaseList In ary_ChaseList
                    sw.Write(chase.Value & vbCrLf)
                Next
            End Using
            ' Re-reading the file rebinds lst_Chase, so the list shows exactly what was written.
            Read_Chase()
        Catch ex As Exception
            Write_Error("SaveChase", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A double-click narrows the programme list to the chase entry's channel and title, or to the
    ''' programmes whose title, subtitle or detail holds the keyword, as the labels above say.
    ''' </summary>
    Private Sub lst_Chase_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lst_Chase.MouseDoubleClick
        If lst_Chase.SelectedIndex < 0 Then Exit Sub
        ' Single quotes are doubled for the RowFilter literal. The stored line splits into channel
        ' code and title, and the filter needs exact equality on both.
        Dim chase() As String = CType(lst_Chase.SelectedItem, ChaseList).Value.Replace("'", "''").Split(","c)
        Narrow("CHANNEL_CODE ='" & chase(0) & "' AND TITLE ='" & chase(1) & "'")
    End Sub

    Private Sub lst_Favorite_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lst_Favorite.MouseDoubleClick
        If lst_Favorite.SelectedIndex < 0 Then Exit Sub
        ' The keyword is converted to wide (full-width) characters under the Japanese locale 1041
        ' before matching, e.g. "abc" becomes "ａｂｃ". LIKE with % on both sides matches it anywhere
        ' in the three columns.
        Dim keyword As String = StrConv(lst_Favorite.SelectedItem.ToString, VbStrConv.Wide, 1041).Replace("'", "''")
        Narrow("TITLE LIKE '%" & keyword & "%' OR SUB_TITLE LIKE '%" & keyword & "%' OR DETAIL LIKE '%" & keyword & "%'")
    End Sub

    Private Sub Narrow(ByVal filter As String)
        Try
            ' Switches to the first tab and replaces any earlier RowFilter. A filter the DataView
            ' rejects throws here, and the grid and count stay as they were.
            tab_Main.SelectTab(0)
            dv_SearchProgram.RowFilter = filter
            dgr_Program.DataSource = dv_SearchProgram
            ' The count label shows the filtered row count followed by "件".
            lbl_DataCount.Text = dv_SearchProgram.Count.ToString & "件"
        Catch ex As Exception
            Write_Error("Narrow", ex.Message)
        End Try
    End Sub
#End Region

#Region "右クリック・ダブルクリック"
    ''' <summary>
    ''' A right-click selects the row under the pointer and shows its menu, built as the guide
    ''' builds its own: the act_epg plug-ins and 番組追跡へ追加 for a programme, the act_rec
    ''' plug-ins for a reservation.
    ''' </summary>
    Private Sub dgr_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles dgr_Program.MouseDown, dgr_Reserved.MouseDown
        Try
            Dim dgr As DataGridView = CType(sender, DataGridView)
            Dim hit As DataGridView.HitTestInfo = dgr.HitTest(e.X, e.Y)
            ' Only a right-click on a real cell goes on; header and empty-area clicks have a
            ' negative index.
            If e.Button <> MouseButtons.Right Or hit.RowIndex < 0 Or hit.ColumnIndex < 0 Then Exit Sub
            ' Moving the current cell to the clicked row makes the menu's plug-in act on that row
            ' through SelectedRows.
            dgr.CurrentCell = dgr(hit.ColumnIndex, hit.RowIndex)

            Dim cms As ContextMenuStrip = If(dgr Is dgr_Program, cms_Program, cms_Reserved)
            Dim dir As String = If(dgr Is dgr_Program, FormMain.Path_Plugin_ActEpg, FormMain.Path_Plugin_ActRec)
            ' The menu is rebuilt on each right-click, so changes to the plug-in settings show
            ' without a restart.
            cms.Items.Clear()
            ' Plug-in names come comma-separated from the config, and entries whose file is
            ' missing are skipped. Each item's Name is the file name without extension, which
            ' mnu_Plugin_Click passes on as the plug-in name.
            For Each plugin As String In If(dgr Is dgr_Program, FormMain.cls_Config.Plugin_ActEpg, FormMain.cls_Config.Plugin_ActRec).Split(","c)
                If File.Exists(dir & plugin) Then
                    cms.Items.Add(New ToolStripMenuItem(Get_MenuName(dir & plugin, False), Icon.ExtractAssociatedIcon(dir & plugin).ToBitmap, AddressOf mnu_Plugin_Click, Path.GetFileNameWithoutExtension(plugin)))
                End If
            Next
            If dgr Is dgr_Program Then
                ' A new chase menu item is created on each right-click and appended after the
                ' plug-ins.
                mnu_Favorite = New ToolStripMenuItem("番組追跡へ追加", Nothing, AddressOf mnu_Favorite_Click)
                cms.Items.Add(mnu_Favorite)
            End If
            cms.Show(dgr, e.Location)
        Catch ex As Exception
            Write_Error("dgr_MouseDown", ex.Message)
        End Try
    End Sub

    Private Sub mnu_Plugin_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The menu that owns the clicked item decides whether the programme or the reservation
        ' grid supplies the row.
        Run_Plugin(If(CType(sender, ToolStripItem).Owner Is cms_Program, dgr_Program, dgr_Reserved), CType(sender, ToolStripItem).Name)
    End Sub

    ''' <summary>
    ''' A double-click runs the plug-in the settings chose for a click on a programme or a
    ''' reservation (cmb_ProgramClick / cmb_ReservedClick), as a double-click in the guide does.
    ''' </summary>
    Private Sub dgr_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles dgr_Program.DoubleClick, dgr_Reserved.DoubleClick
        Run_Plugin(CType(sender, DataGridView), If(sender Is dgr_Program, FormMain.cls_Config.cmb_ProgramClick, FormMain.cls_Config.cmb_ReservedClick))
    End Sub

    ''' <summary>
    ''' Starts the act_epg (programme) or act_rec (reservation) plug-in NAME for the selected row
    ''' with the guide's arguments: FILE= ID=, and for a reservation DATE=yyMMdd (its start day, or
    ''' for a weekly one today's broadcast day, as the guide's week view gives) CHANNEL= too.
    ''' </summary>
    Private Sub Run_Plugin(ByVal dgr As DataGridView, ByVal name As String)
        Try
            ' No selection, an empty name or the 何もしない setting launches nothing.
            If name = "" Or name = "何もしない" Or dgr.SelectedRows.Count = 0 Then Exit Sub
            Dim row As DataRowView = CType(dgr.SelectedRows(0).DataBoundItem, DataRowView)
            If dgr Is dgr_Program Then
                ' The Process handle is disposed at once; the plug-in keeps running on its own.
                Process.Start(FormMain.Path_Plugin_ActEpg & name & ".exe", "FILE=" & row("FILE_NAME") & " ID=" & row("ID")).Dispose()
            Else
                ' The date is the last two year digits plus month and day as stored, e.g.
                ' "2000","01","03" gives "000103".
                Dim StartDay As String = Strings.Right(row("START_DATE_Y"), 2) & row("START_DATE_M") & row("START_DATE_D")
                ' When all date parts are empty, the broadcast day is today shifted back five
                ' hours, so before 05:00 counts as the previous day, in line with TimeAdd's 00 to
                ' 04 remap.
                If StartDay = "" Then StartDay = Format(Now.AddHours(-5), "yyMMdd")
                Process.Start(FormMain.Path_Plugin_ActRec & name & ".exe", "FILE=" & row("FILE_NAME") & " ID=" & row("ID") & " DATE=" & StartDay & " CHANNEL=" & row("CHANNEL_CODE")).Dispose()
            End If
        Catch ex As Exception
            Write_Error("Run_Plugin", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the selected programme's channel and title to the chase list once FormChase confirms
    ''' it, as the guide's menu does, and rewrites program_chase.txt.
    ''' </summary>
    Private Sub mnu_Favorite_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' With no selected programme this throws, and the Catch logs it.
            Dim row As DataRowView = CType(dgr_Program.SelectedRows(0).DataBoundItem, DataRowView)
            ' Commas in the title become "、" so the stored line always splits into exactly the
            ' channel and the title.
            Dim value As String = row("CHANNEL_CODE") & "," & row("TITLE").ToString.Replace(",", "、")
            If frm_Chase.IsDisposed Then frm_Chase = New FormChase
            frm_Chase.txt_Channel.Text = row("CHANNEL_NAME").ToString
            frm_Chase.txt_Title.Text = row("TITLE").ToString
            If frm_Chase.ShowDialog() = DialogResult.OK Then
                For Each chase As ChaseList In ary_ChaseList
                    ' An exact duplicate Value blanks value, so it is not added again, but
                    ' SaveChase still rewrites the file.
                    If chase.Value = value Then value = ""
                Next
                If value <> "" Then ary_ChaseList.Add(New ChaseList(row("TITLE").ToString, value))
                SaveChase()
            End If
            ' Disposed after each use; the IsDisposed check above creates a fresh dialog next
            ' time.
            frm_Chase.Dispose()
        Catch ex As Exception
            Write_Error("mnu_Favorite_Click", ex.Message)
        End Try
    End Sub
#End Region

End Class
