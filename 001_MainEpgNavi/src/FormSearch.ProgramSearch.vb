' Builds the program list behind the search form and filters it from the form's controls.
' ReMake_dv_Program walks every day tab of the main form, loads that day's guide data and the
' reservation list, and marks each program with an icon for a matching reservation. It also
' refills the date combo, so it must run before a date can be picked. btn_Search_Click turns the
' form's settings into one RowFilter expression and applies it to dv_SearchProgram, whose columns
' share their names with the table built here. In intelligent mode it then keeps only the rows
' whose title passes Search_match and copies them into a new table for the grid.
Imports Main.EpgNavi.ClassMain
Imports ComponentFactory.Krypton.Toolkit

Partial Public Class FormSearch
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    '■表示用データ再生成
    Private Function ReMake_dv_Program() As DataView
        ' Holds one row per program across all tabs. The same column set is declared again in
        ' btn_Search_Click, and rows move between the two tables by column name, so a renamed or
        ' added column has to change in both places.
        Dim dt_Program As New DataTable                                 '番組データ用
        '-------------------------------------------------------------
        '   予　定
        '-------------------------------------------------------------
        '敏腕マネージャー	YMCV8119201001B	GR8119.xml	ｹｰﾌﾞﾙ・等	/	/	2010/01/19	20988	21043	
        '-------------------------------------------------------------
        '変数定義
        Dim row_Set As DataRow
        Dim dv_Program As New DataView
        Dim dv_Reserve As New DataView
        Dim cnt_Set As Integer = 0

        ' Any exception in the block is caught and logged below, for example CDate on a malformed
        ' date or a missing column. The function then returns Nothing, because its return value is
        ' assigned only at the very end.
        Try
            'タブが存在しない場合は処理終了
            If FormMain.tbp_TabPage Is Nothing Then Exit Function

            'データテーブル定義
            dt_Program.Columns.Add(New DataColumn("FILE_NAME", GetType(String)))                '00001_090401_0501.xml
            dt_Program.Columns.Add(New DataColumn("ID", GetType(String)))                      ' 00001
            dt_Program.Columns.Add(New DataColumn("CHANNEL_FILENAME", GetType(String)))        ' GR0501
            dt_Program.Columns.Add(New DataColumn("CHANNEL_CODE", GetType(String)))            ' 0501
            ' Typed as Image so the grid shows a picture. The search's "RESERVED_ICON IS NOT NULL"
            ' condition reads this column to keep only programs that were given an icon.
            dt_Program.Columns.Add(New DataColumn("RESERVED_ICON", GetType(Image)))            ' 予約イメージ
            dt_Program.Columns.Add(New DataColumn("DATA_DATE_Y", GetType(String)))             ' 2009
            dt_Program.Columns.Add(New DataColumn("DATA_DATE_M", GetType(String)))             ' 04
            dt_Program.Columns.Add(New DataColumn("DATA_DATE_D", GetType(String)))             ' 01
            ' Text in yyyy/MM/dd form, the same shape as the date combo's items, so the search can
            ' compare the two with a plain string equality.
            dt_Program.Columns.Add(New DataColumn("YYYYMMDD", GetType(String)))                ' 2009/04/01
            dt_Program.Columns.Add(New DataColumn("START_TIME", GetType(String)))              ' 05:00
            ' Times are kept as text, and the example value 24:00 shows that they can go past
            ' 23:59.
            dt_Program.Columns.Add(New DataColumn("END_TIME", GetType(String)))                ' 24:00
            dt_Program.Columns.Add(New DataColumn("CHANNEL_NAME", GetType(String)))            ' 日テレ
            dt_Program.Columns.Add(New DataColumn("TITLE", GetType(String)))                   ' タイトル
            dt_Program.Columns.Add(New DataColumn("SUB_TITLE", GetType(String)))               ' サブタイトル
            dt_Program.Columns.Add(New DataColumn("DETAIL", GetType(String)))                  ' 詳細番組情報
            dt_Program.Columns.Add(New DataColumn("GENRE", GetType(String)))                   ' ｦｰｽ
            dt_Program.Columns.Add(New DataColumn("GENRE_SUB", GetType(String)))               ' 番組詳細
            dt_Program.Columns.Add(New DataColumn("ENCHO_FLAG", GetType(String)))              ' 延長フラグ
            dt_Program.Columns.Add(New DataColumn("ICON_NEWENDREP", GetType(String)))          ' 新終再フラグ
            dt_Program.Columns.Add(New DataColumn("ICON_OTHER", GetType(String)))              ' <ICON_OTHER>データ放送</ICON_OTHER>
            dt_Program.Columns.Add(New DataColumn("URL", GetType(String)))                     ' http:/www.nittele.co.jp/in/
            dt_Program.Columns.Add(New DataColumn("IEPG_URL", GetType(String)))                ' http://www.offairsearch.com/utf/20080918/ｱﾆﾒ80分.html
            dt_Program.Columns.Add(New DataColumn("G_CODE", GetType(String)))                  ' 0000 ,0101
            dt_Program.Columns.Add(New DataColumn("MEMO", GetType(String)))                    ' 

            'Program選択用コンボボックスリセット
            cmb_Date.Items.Clear()
            ' The combo is rebuilt on every call. Its blank item at index 0 means no date
            ' restriction, which is why the search only acts on SelectedIndex >= 1.
            cmb_Date.Items.Add("")

            'タブ数分ぶん回す
            For Each tbp_Item As TabPage In FormMain.tbp_TabPage
                ' A tab named 090401... adds the item 2009/04/01. Items follow the tab order, and
                ' their format matches the YYYYMMDD column.
                cmb_Date.Items.Add("20" & Mid(tbp_Item.Name, 1, 2) & "/" & Mid(tbp_Item.Name, 3, 2) & "/" & Mid(tbp_Item.Name, 5, 2))

                '番組表／予約データ読み込み
                dv_Program = Read_dv_Program(tbp_Item.Name, GetAssmblyDirecrtory() & "\data\epg\")
                ' The reservation list comes from data\rec and is read again for every tab, so
                ' each day is checked against the full list.
                dv_Reserve = Read_dv_Reserved(GetAssmblyDirecrtory() & "\data\rec\")

                '番組表ループ
                For cnt_Program As Integer = 0 To dv_Program.Count - 1
                    ' Programs whose channel code has no entry in hash_Channel are left out. Every
                    ' row that is added therefore has a channel name for the lookup further down.
                    If hash_Channel.Item(dv_Program(cnt_Program)("CHANNEL_CODE")) Is Nothing Then Continue For
                    ' Set when at least one reservation on this channel applies to this day and
                    ' has a similar title; it leads to the warning icon.
                    Dim Reserve_Conflict As Boolean = False
                    ' Set only when such a reservation also lines up in start and end time; it
                    ' leads to the ok icon, which takes priority. Once set, nothing clears it, so
                    ' one aligned reservation is enough.
                    Dim Reserve As Boolean = False
                    ' Says whether the current reservation applies to this program's date. It is
                    ' reset for each reservation in the inner loop.
                    Dim Reserve_Wide_Id As Boolean = False

                    'Conflictの有無確認
                    dv_Reserve.RowFilter = "CHANNEL_CODE= '" & dv_Program(cnt_Program)("CHANNEL_CODE") & "'"
                    For cnt_Reserve As Integer = 0 To dv_Reserve.Count - 1
                        ' Cleared here so that a match from the previous reservation does not leak
                        ' into this one.
                        Reserve_Wide_Id = False

                        ' A non-empty LOOP_DATE marks a repeating reservation whose weekday
                        ' markers are tested; otherwise the reservation is a one-off compared by
                        ' exact year, month and day.
                        If dv_Reserve(cnt_Reserve)("LOOP_DATE").ToString <> "" Then
                            ' disp_Week is indexed by the DayOfWeek number, where Sunday is 0. A
                            ' program on 2009/04/01, a Wednesday, looks up disp_Week(3), and the
                            ' reservation applies if LOOP_DATE contains that text.
                            If InStr(dv_Reserve(cnt_Reserve)("LOOP_DATE").ToString, disp_Week(CDate(dv_Program(cnt_Program)("DATA_DATE_Y") & "/" & dv_Program(cnt_Program)("DATA_DATE_M") & "/" & dv_Program(cnt_Program)("DATA_DATE_D")).DayOfWeek)) > 0 Then
                                Reserve_Wide_Id = True
                            End If
                        ElseIf (dv_Reserve(cnt_Reserve)("START_DATE_Y") = dv_Program(cnt_Program)("DATA_DATE_Y")) And _
                               (dv_Reserve(cnt_Reserve)("START_DATE_M") = dv_Program(cnt_Program)("DATA_DATE_M")) And _
                               (dv_Reserve(cnt_Reserve)("START_DATE_D") = dv_Program(cnt_Program)("DATA_DATE_D")) Then
                            ' A one-off reservation applies only when its start year, month and
                            ' day all equal the program's date parts.
                            Reserve_Wide_Id = True
                        End If

                        ' AndAlso means Search_match runs only for reservations that apply to this
                        ' date. The 50 goes in the same argument that the search button fills from
                        ' nud_Intelligent.
                        If Reserve_Wide_Id = True AndAlso Search_match(dv_Reserve(cnt_Reserve)("TITLE"), dv_Program(cnt_Program)("TITLE"), 50) Then
                            'Conflict
                            Reserve_Conflict = True
                            ' Counts as reserved when the reservation's start is within one
                            ' TimeAdd step either side of the program's start, and its end is
                            ' likewise within one step of the program's end. A title match without
                            ' this alignment leaves only the conflict flag set.
                            If (TimeAdd(dv_Reserve(cnt_Reserve)("START_TIME"), -1) <= TimeAdd(dv_Program(cnt_Program)("START_TIME"), 0) And _
                                TimeAdd(dv_Reserve(cnt_Reserve)("START_TIME"), 1) >= TimeAdd(dv_Program(cnt_Program)("START_TIME"), 0)) AndAlso _
                               (TimeAdd(dv_Reserve(cnt_Reserve)("END_TIME"), -1) <= TimeAdd(dv_Program(cnt_Program)("END_TIME"), 0) And _
                                TimeAdd(dv_Reserve(cnt_Reserve)("END_TIME"), 1) >= TimeAdd(dv_Program(cnt_Program)("END_TIME"), 0)) Then
                                '予約済
                                Reserve = True
                            End If
                        End If
                    Next

                    '行データ作成
                    row_Set = dt_Program.NewRow

                    ' The program's columns are copied one by one into the combined table's row.
                    row_Set("FILE_NAME") = dv_Program(cnt_Program)("FILE_NAME")                                                      ' 00001_090401_0501.xml
                    row_Set("ID") = dv_Program(cnt_Program)("ID")                                                                    ' 00001
                    row_Set("CHANNEL_FILENAME") = dv_Program(cnt_Program)("CHANNEL_FILENAME")                                        ' GR0501
                    row_Set("CHANNEL_CODE") = dv_Program(cnt_Program)("CHANNEL_CODE")                                                ' 0501
                    'Iconの設置
                    If Reserve = True Then          '予約済
                        ' Reserved beats conflict, so a program with both an aligned reservation
                        ' and a loose one shows ok.
                        row_Set("RESERVED_ICON") = My.Resources.ok
                    ElseIf Reserve_Conflict = True Then  '重複してる
                        ' A similar title on an applicable day, but with times that do not line
                        ' up.
                        row_Set("RESERVED_ICON") = My.Resources.warning
                    Else
                        ' Programs with no applicable reservation get no icon.
                        row_Set("RESERVED_ICON") = Nothing
                    End If
                    row_Set("DATA_DATE_Y") = dv_Program(cnt_Program)("DATA_DATE_Y")                                                  ' 2009
                    row_Set("DATA_DATE_M") = dv_Program(cnt_Program)("DATA_DATE_M")                                                  ' 04
                    row_Set("DATA_DATE_D") = dv_Program(cnt_Program)("DATA_DATE_D")                                                  ' 01
                    ' Rebuilt from the three parts, for example 2009 / 04 / 01 becomes 2009/04/01.
                    row_Set("YYYYMMDD") = dv_Program(cnt_Program)("DATA_DATE_Y") & "/" & dv_Program(cnt_Program)("DATA_DATE_M") & "/" & dv_Program(cnt_Program)("DATA_DATE_D")
                    row_Set("START_TIME") = dv_Program(cnt_Program)("START_TIME")                                                    ' 05:00
                    row_Set("END_TIME") = dv_Program(cnt_Program)("END_TIME")                                                        ' 24:00
                    ' The lookup cannot be Nothing here, because programs without a channel entry
                    ' were skipped at the top of the loop.
                    row_Set("CHANNEL_NAME") = hash_Channel.Item(dv_Program(cnt_Program)("CHANNEL_CODE")).ToString                    ' 日テレ
                    row_Set("TITLE") = dv_Program(cnt_Program)("TITLE")                                                              ' タイトル
                    row_Set("SUB_TITLE") = dv_Program(cnt_Program)("SUB_TITLE")                                                      ' サブタイトル
                    row_Set("DETAIL") = dv_Program(cnt_Program)("DETAIL")                                                            ' 詳細番組情報
                    row_Set("GENRE") = dv_Program(cnt_Program)("GENRE")                                                              ' ｦｰｽ
                    row_Set("GENRE_SUB") = dv_Program(cnt_Program)("GENRE_SUB")                                                      ' 番組詳細
                    row_Set("ENCHO_FLAG") = dv_Program(cnt_Program)("ENCHO_FLAG")                                                    ' 延長フラグ
                    row_Set("ICON_NEWENDREP") = dv_Program(cnt_Program)("ICON_NEWENDREP")                                            ' 新終再フラグ
                    row_Set("ICON_OTHER") = dv_Program(cnt_Program)("ICON_OTHER")                                                    ' <ICON_OTHER>データ放送</ICON_OTHER>
                    row_Set("URL") = dv_Program(cnt_Program)("URL")                                                                  ' http:/www.nittele.co.jp/in/
                    row_Set("IEPG_URL") = dv_Program(cnt_Program)("IEPG_URL")                                                        ' http://www.offairsearch.com/utf/20080918/ｱﾆﾒ80分.html
                    row_Set("G_CODE") = dv_Program(cnt_Program)("G_CODE")                                                            ' 0000 ,0101
                    row_Set("MEMO") = dv_Program(cnt_Program)("MEMO")                                                                ' 

                    ' Rows from every tab go into this one table, so the result covers every
                    ' loaded day.
                    dt_Program.Rows.Add(row_Set)
                Next
            Next

            '取得
            ReMake_dv_Program = New DataView(dt_Program)

        Catch ex As Exception
            ' Logged under this method's name, and the caller then receives Nothing.
            Write_Error("ReMake_dv_Program", ex.Message)
        End Try
    End Function
    '■検索実行
    Private Sub btn_Search_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Search.Click
        '変数定義
        Dim SQL_String As String = ""                             'ＳＱＬ文作成用
        ' Collects the TITLE, SUB_TITLE and DETAIL conditions, which are joined with OR before
        ' being added to the main expression.
        Dim Keyword_String As String = ""                         '検索文字列組み込み用
        Dim cnt As Integer
        Dim row_Set As DataRow                                    '行取得用
        ' Used only in intelligent mode, to hold the rows that pass Search_match.
        Dim dt_Program As DataTable                               '番組データ用
        Dim dv_Program As DataView                                '番組データ用
        Dim cnt_Program As Integer
        '検索有り
        Try
            '検索タブに切り替え
            tab_Main.SelectTab(0)

            '放送日選択
            If cmb_Date.SelectedIndex >= 1 Then
                ' With chk_PreDay checked, the date is matched by file-name prefix instead of the
                ' program's own date. For example, 2009/04/01 becomes FILE_NAME LIKE '090401%'.
                If chk_PreDay.Checked = True Then
                    If IsDate(cmb_Date.Items(cmb_Date.SelectedIndex)) = True Then
                        SQL_String = "FILE_NAME LIKE '" & Format(CDate(cmb_Date.Items(cmb_Date.SelectedIndex)), "yyMMdd") & "%'"
                    Else
                        ' An item that does not parse as a date falls back to an exact match on
                        ' the YYYYMMDD text.
                        SQL_String = "YYYYMMDD ='" & cmb_Date.Items(cmb_Date.SelectedIndex).ToString & "'"
                    End If
                Else
                    ' Without chk_PreDay, the selected item must equal YYYYMMDD exactly, for
                    ' example YYYYMMDD ='2009/04/01'.
                    SQL_String = "YYYYMMDD ='" & cmb_Date.Items(cmb_Date.SelectedIndex).ToString & "'"
                End If
            End If

            '時間選択
            If txt_StartTime.Text.Trim.Split(":"c)(0).Trim.Length = 2 And txt_StartTime.Text.Trim.Split(":"c)(1).Trim.Length = 2 And txt_EndTime.Text.Trim.Split(":"c)(0).Trim.Length = 2 And txt_EndTime.Text.Trim.Split(":"c)(1).Trim.Length = 2 Then
                ' Hours up to 24 are accepted, because guide times run to 24:00.
                If CInt(txt_StartTime.Text.Trim.Split(":"c)(0)) <= 24 And CInt(txt_EndTime.Text.Trim.Split(":"c)(0)) <= 24 Then
                    'Start > End の場合は除く
                    If txt_StartTime.Text < txt_EndTime.Text Then
                        If SQL_String <> "" Then SQL_String &= " AND "
                        ' Doubling single quotes keeps the typed text inside the RowFilter
                        ' literal. For example, 21:00 and 23:30 give (START_TIME >= '21:00' AND
                        ' START_TIME <= '23:30'). Only the start time is tested, not the end.
                        SQL_String &= "(START_TIME >= '" & txt_StartTime.Text.Replace("'", "''") & "'" & " AND " & "START_TIME <= '" & txt_EndTime.Text.Replace("'", "''") & "')"
                    End If
                End If
            Else
                ' Reached when at least one box is not in HH:MM form. Each box that is valid then
                ' becomes a one-sided bound on START_TIME.
                If txt_StartTime.Text.Trim.Split(":"c)(0).Trim.Length = 2 And txt_StartTime.Text.Trim.Split(":"c)(1).Trim.Length = 2 Then
                    If CInt(txt_StartTime.Text.Trim.Split(":"c)(0)) <= 24 Then
                        If SQL_String <> "" Then SQL_String &= " AND "
                        SQL_String &= "START_TIME >= '" & txt_StartTime.Text.Replace("'", "''") & "'"
                    End If
                End If
                ' The end box also bounds START_TIME, so the condition is programs that start no
                ' later than this time.
                If txt_EndTime.Text.Trim.Split(":"c)(0).Trim.Length = 2 And txt_EndTime.Text.Trim.Split(":"c)(1).Trim.Length = 2 Then
                    If CInt(txt_EndTime.Text.Trim.Split(":"c)(0)) <= 24 Then
                        If SQL_String <> "" Then SQL_String &= " AND "
                        SQL_String &= "START_TIME <= '" & txt_EndTime.Text.Replace("'", "''") & "'"
                    End If
                End If
            End If

            'ジャンル制限
            If cmb_Genre.SelectedIndex >= 1 Then
                If SQL_String <> "" Then SQL_String &= " AND "
                ' The item text is put between quotes as it stands, with no escaping.
                SQL_String &= "GENRE ='" & cmb_Genre.Items(cmb_Genre.SelectedIndex).ToString & "'"
            End If

            'サブジャンル制限
            If cmb_GenreSub.SelectedIndex >= 1 Then
                If SQL_String <> "" Then SQL_String &= " AND "
                SQL_String &= "GENRE_SUB ='" & cmb_GenreSub.Items(cmb_GenreSub.SelectedIndex).ToString & "'"
            End If

            'チャンネル制限
            If cmb_Channel.SelectedIndex >= 1 Then
                If SQL_String <> "" Then SQL_String &= " AND "
                ' Filters by the display name held in CHANNEL_NAME, which was filled from
                ' hash_Channel.
                SQL_String &= "CHANNEL_NAME ='" & cmb_Channel.Items(cmb_Channel.SelectedIndex).ToString & "'"
            End If

            '検索
            If rdb_Intelligent.Checked = True Then

            Else
                '通常検索
                If cmb_Keyword.Text <> "" Then
                    '----------------------------------
                    '   文字列検索
                    '----------------------------------
                    '検索対象
                    '○タイトル(TITLE)
                    '○サブタイトル(SUBTITLE)
                    '○内容（DTATIL)
                    If chk_Title.Checked = True Then Keyword_String &= "TITLE LIKE '%" & StrConv(cmb_Keyword.Text, VbStrConv.Wide, 1041) & "%'"
                    If chk_SubTitle.Checked = True Then
                        If Keyword_String <> "" Then Keyword_String &= " OR "
                        Keyword_String &= "SUB_TITLE LIKE '%" & StrConv(cmb_Keyword.Text, VbStrConv.Wide, 1041) & "%'"
                    End If
                    If chk_Detail.Checked = True Then
                        If Keyword_String <> "" Then Keyword_String &= " OR "
                        Keyword_String &= "DETAIL LIKE '%" & StrConv(cmb_Keyword.Text, VbStrConv.Wide, 1041) & "%'"
                    End If

                    ' The OR group gets parentheses so it counts as a single term under AND. If no
                    ' target box is checked, Keyword_String stays empty and no text condition is
                    ' added, though the keyword is still saved to history.
                    If SQL_String <> "" AndAlso Keyword_String <> "" Then
                        SQL_String &= " AND (" & Keyword_String & ")"
                    ElseIf Keyword_String <> "" Then
                        SQL_String = "(" & Keyword_String & ")"
                    End If

                    '検索キーを履歴に保存
                    HistorySave(cmb_Keyword.Text)

                    '検索語を履歴から取得
                    Read_KeywordHistory()
                End If
            End If
            '新番組検索有り
            If chk_New.Checked = True Then
                ' Each of these three flags is a substring test on ICON_NEWENDREP. Checking
                ' several boxes joins them with AND, so a row must carry every checked marker.
                If SQL_String <> "" Then SQL_String &= " AND "
                SQL_String &= "ICON_NEWENDREP LIKE '%新%'"
            End If

            '終番組検索有り
            If chk_End.Checked = True Then
                If SQL_String <> "" Then SQL_String &= " AND "
                SQL_String &= "ICON_NEWENDREP LIKE '%終%'"
            End If

            '再放送検索有り
            If chk_Repeat.Checked = True Then
                If SQL_String <> "" Then SQL_String &= " AND "
                SQL_String &= "ICON_NEWENDREP LIKE '%再%'"
            End If

            '予約分有り
            If chk_ReserveCheck.Checked = True Then
                If SQL_String <> "" Then SQL_String &= " AND "
                ' Keeps only programs that ReMake_dv_Program gave an ok or warning icon.
                SQL_String &= "RESERVED_ICON IS NOT NULL"
            End If

            'お気に入り検索
            If chk_Favorite.Checked = True AndAlso lst_Favorite.Items.Count > 0 Then
                If SQL_String <> "" Then SQL_String &= " AND "
                SQL_String &= " ("
                For cnt = 0 To lst_Favorite.Items.Count - 1
                    If cnt > 0 Then SQL_String &= " OR "
                    ' Each favorite is tested against all three text columns in full-width form,
                    ' and favorites are joined with OR inside a single parenthesized group.
                    SQL_String &= "TITLE LIKE '%" & StrConv(lst_Favorite.Items(cnt).ToString, VbStrConv.Wide, 1041) & "%' OR SUB_TITLE LIKE '%" & StrConv(lst_Favorite.Items(cnt).ToString, VbStrConv.Wide, 1041) & "%' OR DETAIL LIKE '%" & StrConv(lst_Favorite.Items(cnt).ToString, VbStrConv.Wide, 1041) & "%'"
                Next
                SQL_String &= ")"
            End If

            '検索実行
            dv_SearchProgram.RowFilter = SQL_String

            '形態素解析検索
            If rdb_Intelligent.Checked = True Then
                ' Rows are copied out rather than filtered further, so dv_SearchProgram keeps only
                ' the control-based filter.
                dt_Program = New DataTable                                                          '番組データ用
                dt_Program.Columns.Add(New DataColumn("FILE_NAME", GetType(String)))                '00001_090401_0501.xml
                dt_Program.Columns.Add(New DataColumn("ID", GetType(String)))                      ' 00001
                dt_Program.Columns.Add(New DataColumn("CHANNEL_FILENAME", GetType(String)))        ' GR0501
                dt_Program.Columns.Add(New DataColumn("CHANNEL_CODE", GetType(String)))            ' 0501
                dt_Program.Columns.Add(New DataColumn("RESERVED_ICON", GetType(Image)))            ' 予約イメージ
                dt_Program.Columns.Add(New DataColumn("DATA_DATE_Y", GetType(String)))             ' 2009
                dt_Program.Columns.Add(New DataColumn("DATA_DATE_M", GetType(String)))             ' 04
                dt_Program.Columns.Add(New DataColumn("DATA_DATE_D", GetType(String)))             ' 01
                dt_Program.Columns.Add(New DataColumn("YYYYMMDD", GetType(String)))                ' 2009/04/01
                dt_Program.Columns.Add(New DataColumn("START_TIME", GetType(String)))              ' 05:00
                dt_Program.Columns.Add(New DataColumn("END_TIME", GetType(String)))                ' 24:00
                dt_Program.Columns.Add(New DataColumn("CHANNEL_NAME", GetType(String)))            ' 日テレ
                dt_Program.Columns.Add(New DataColumn("TITLE", GetType(String)))                   ' タイトル
                dt_Program.Columns.Add(New DataColumn("SUB_TITLE", GetType(String)))               ' サブタイトル
                dt_Program.Columns.Add(New DataColumn("DETAIL", GetType(String)))                  ' 詳細番組情報
                dt_Program.Columns.Add(New DataColumn("GENRE", GetType(String)))                   ' ｦｰｽ
                dt_Program.Columns.Add(New DataColumn("GENRE_SUB", GetType(String)))               ' 番組詳細
                dt_Program.Columns.Add(New DataColumn("ENCHO_FLAG", GetType(String)))              ' 延長フラグ
                dt_Program.Columns.Add(New DataColumn("ICON_NEWENDREP", GetType(String)))          ' 新終再フラグ
                dt_Program.Columns.Add(New DataColumn("ICON_OTHER", GetType(String)))              ' <ICON_OTHER>データ放送</ICON_OTHER>
                dt_Program.Columns.Add(New DataColumn("URL", GetType(String)))                     ' http:/www.nittele.co.jp/in/
                dt_Program.Columns.Add(New DataColumn("IEPG_URL", GetType(String)))                ' http://www.offairsearch.com/utf/20080918/ｱﾆﾒ80分.html
                dt_Program.Columns.Add(New DataColumn("G_CODE", GetType(String)))                  ' 0000 ,0101
                dt_Program.Columns.Add(New DataColumn("MEMO", GetType(String)))                    ' 

                '検索エンジンにかける
                For cnt_Program = 0 To dv_SearchProgram.Count - 1
                    '一致しない場合は次へ
                    If Search_match(cmb_Keyword.Text, dv_SearchProgram(cnt_Program)("TITLE"), CInt(nud_Intelligent.Value)) = False Then Continue For

                    '行データ作成
                    row_Set = dt_Program.NewRow

                    row_Set("FILE_NAME") = dv_SearchProgram(cnt_Program)("FILE_NAME")                                    ' 00001_090401_0501.xml
                    row_Set("ID") = dv_SearchProgram(cnt_Program)("ID")                                                 ' 00001
                    row_Set("CHANNEL_FILENAME") = dv_SearchProgram(cnt_Program)("CHANNEL_FILENAME")                     ' GR0501
                    row_Set("CHANNEL_CODE") = dv_SearchProgram(cnt_Program)("CHANNEL_CODE")                             ' 0501
                    row_Set("RESERVED_ICON") = dv_SearchProgram(cnt_Program)("RESERVED_ICON")                           ' 予約イメージ
                    row_Set("DATA_DATE_Y") = dv_SearchProgram(cnt_Program)("DATA_DATE_Y")                               ' 2009
                    row_Set("DATA_DATE_M") = dv_SearchProgram(cnt_Program)("DATA_DATE_M")                               ' 04
                    row_Set("DATA_DATE_D") = dv_SearchProgram(cnt_Program)("DATA_DATE_D")                               ' 01
                    row_Set("YYYYMMDD") = dv_SearchProgram(cnt_Program)("DATA_DATE_Y") & "/" & dv_SearchProgram(cnt_Program)("DATA_DATE_M") & "/" & dv_SearchProgram(cnt_Program)("DATA_DATE_D")
                    row_Set("START_TIME") = dv_SearchProgram(cnt_Program)("START_TIME")                                 ' 05:00
                    row_Set("END_TIME") = dv_SearchProgram(cnt_Program)("END_TIME")                                     ' 24:00
                    ' The channel name is looked up again from hash_Channel instead of copied from
                    ' the row.
                    row_Set("CHANNEL_NAME") = hash_Channel.Item(dv_SearchProgram(cnt_Program)("CHANNEL_CODE")).ToString ' 日テレ
                    row_Set("TITLE") = dv_SearchProgram(cnt_Program)("TITLE")                                           ' タイトル
                    row_Set("SUB_TITLE") = dv_SearchProgram(cnt_Program)("SUB_TITLE")                                   ' サブタイトル
                    row_Set("DETAIL") = dv_SearchProgram(cnt_Program)("DETAIL")                                         ' 詳細番組情報
                    row_Set("GENRE") = dv_SearchProgram(cnt_Program)("GENRE")                                           ' ｦｰｽ
                    row_Set("GENRE_SUB") = dv_SearchProgram(cnt_Program)("GENRE_SUB")                                   ' 番組詳細
                    row_Set("ENCHO_FLAG") = dv_SearchProgram(cnt_Program)("ENCHO_FLAG")                                 ' 延長フラグ
                    row_Set("ICON_NEWENDREP") = dv_SearchProgram(cnt_Program)("ICON_NEWENDREP")                         ' 新終再フラグ
                    row_Set("ICON_OTHER") = dv_SearchProgram(cnt_Program)("ICON_OTHER")                                 ' <ICON_OTHER>データ放送</ICON_OTHER>
                    row_Set("URL") = dv_SearchProgram(cnt_Program)("URL")                                               ' http:/www.nittele.co.jp/in/
                    row_Set("IEPG_URL") = dv_SearchProgram(cnt_Program)("IEPG_URL")                                     ' http://www.offairsearch.com/utf/20080918/ｱﾆﾒ80分.html
                    row_Set("G_CODE") = dv_SearchProgram(cnt_Program)("G_CODE")                                         ' 0000 ,0101
                    row_Set("MEMO") = dv_SearchProgram(cnt_Program)("MEMO")                                             ' 

                    dt_Program.Rows.Add(row_Set)

                Next

                '番組データ再設定
                dv_Program = New DataView(dt_Program)

                'データグリッドに表示する
                dgr_Program.DataSource = dv_Program
                ' The count shown is the number of rows left after both the filter and the title
                ' match.
                lbl_DataCount.Text = dv_Program.Count.ToString & "件"
            Else

                'データグリッドに表示する
                dgr_Program.DataSource = dv_SearchProgram
                ' In normal mode the filtered view is bound directly, so the count is the number
                ' of rows that pass the filter.
                lbl_DataCount.Text = dv_SearchProgram.Count.ToString & "件"
            End If

        Catch ex As Exception
            ' Any failure, including a bad filter expression or a CInt on a non-numeric hour, ends
            ' the search and is logged under this handler's name.
            Write_Error("btn_Search_Click", ex.Message)
        End Try
    End Sub

End Class
