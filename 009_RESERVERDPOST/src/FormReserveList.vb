' Builds a dialog that lists programs to record. It combines the programs the host has already
' reserved with upcoming EPG programs that match the chase list. Load first fills hash_Channel and
' ary_ChaseList, then reads up to seven days of EPG .dat files and the .ReserveList file. Only
' after that does it call ReMake_dv_Program, which reads all of those fields, so that order must
' stay. The merged view is sorted by date and start time and bound to dgv_ReserveList. The two
' buttons report different DialogResult values back to the caller.
Imports System.IO
Imports System.Text

Public Class FormReserveList

    'エンコード定義
    Private enc_jis As Encoding = Encoding.GetEncoding("Shift-JIS")

    'ファイルパス定義
    Dim ary_ChaseList As New ArrayList
    Dim Path_Program_Chase As String = ClassMain.Get_UpDir_Path(ClassMain.GetAssmblyDirecrtory()) & "\program_chase.txt"
    Dim Path_Data_Epg As String = ClassMain.Get_UpDir_Path(ClassMain.GetAssmblyDirecrtory()) & "\data\epg\"
    ''' <summary>
    ''' The reserve list sits in the assembly directory and takes the executable's base name, so a
    ''' program named Foo.exe reads Foo.ReserveList.
    ''' </summary>
    Dim Reserve_List As String = ClassMain.GetAssmblyDirecrtory() & "\" & Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".ReserveList"
    Dim User_ChannelList As String = ClassMain.Get_UpDir_Path(ClassMain.GetAssmblyDirecrtory()) & "\user_channel.dat"

    'チャンネル設定関連の定義
    Dim hash_Channel As New Hashtable
    Dim dv_Channel As New DataView

    'その他、DataView
    Dim dv_Program As DataView = Nothing
    ''' <summary>
    ''' Stays Nothing when the reserve list file does not exist or cannot be read; ReMake_dv_Program
    ''' then adds no already-reserved rows.
    ''' </summary>
    Dim dv_ReserveList As DataView = Nothing
    ''' <summary>
    ''' The view bound to the grid. It stays Nothing unless ReMake_dv_Program ran and succeeded.
    ''' </summary>
    Dim dv_Program_ReserveList As DataView = Nothing


    Private Sub FormReserveList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'ユーザーチャンネル設定読込
        Read_Channel()

        '追跡リスト読込
        Read_Chase()

        '番組データ読込
        dv_Program = Read_dv_Program("", Me.Path_Data_Epg)

        '予約リスト読込
        dv_ReserveList = Read_dv_ReserveList()

        'dgvに表示する対象リスト作成
        If dv_Program IsNot Nothing AndAlso dv_Program.Count > 0 Then
            ' ReMake_dv_Program is skipped when no EPG rows were loaded, so in that case even a
            ' non-empty reserve list is not shown and the form closes with the message below.
            dv_Program_ReserveList = ReMake_dv_Program(dv_Program)
        End If

        '該当のレコードが無ければメッセージを表示
        If dv_Program_ReserveList Is Nothing Then
            MessageBox.Show("予約対象がありませんでした。本体の番組追跡を見直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Me.Close()
            ' Exit Sub stops Sort and DataSource from being applied to a Nothing view after Close.
            Exit Sub
        End If

        'Sort
        dv_Program_ReserveList.Sort = "YYYYMMDD,START_TIME"

        'dgvに反映
        dgv_ReserveList.DataSource = dv_Program_ReserveList


    End Sub


    ''' <summary>[ー] 対象となるデータ取得：番組データ(【例】月1日(3日分前後7日))</summary>
    ''' <param name="TargetDay">探したい日が指定された場合</param>
    ''' <param name="Path_Data_Epg"></param>
    ''' <returns>DataView or Nothing</returns>
    ''' <remarks>番組データを読み込み、DataViewを返す</remarks>
    Function Read_dv_Program(ByVal TargetDay As String, ByVal Path_Data_Epg As String) As DataView

        ' The columns follow the field order of an EPG line, with FILE_NAME added in front, for 21
        ' columns in all.
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim dv As DataView = Nothing

        ' Any failure while reading leaves dv as Nothing.
        ' Rows already read are discarded.
        Try

            With dt.Columns
                .Add(New DataColumn("FILE_NAME", GetType(String)))
                .Add(New DataColumn("ID", GetType(String)))
                .Add(New DataColumn("CHANNEL_FILENAME", GetType(String)))
                .Add(New DataColumn("CHANNEL_CODE", GetType(String)))
                .Add(New DataColumn("DATA_DATE_Y", GetType(String)))
                .Add(New DataColumn("DATA_DATE_M", GetType(String)))
                .Add(New DataColumn("DATA_DATE_D", GetType(String)))
                .Add(New DataColumn("START_TIME", GetType(String)))
                .Add(New DataColumn("END_TIME", GetType(String)))
                .Add(New DataColumn("TITLE", GetType(String)))
                .Add(New DataColumn("SUB_TITLE", GetType(String)))
                .Add(New DataColumn("DETAIL", GetType(String)))
                .Add(New DataColumn("GENRE", GetType(String)))
                .Add(New DataColumn("GENRE_SUB", GetType(String)))
                .Add(New DataColumn("ENCHO_FLAG", GetType(String)))
                .Add(New DataColumn("ICON_NEWENDREP", GetType(String)))
                .Add(New DataColumn("ICON_OTHER", GetType(String)))
                .Add(New DataColumn("URL", GetType(String)))
                .Add(New DataColumn("IEPG_URL", GetType(String)))
                .Add(New DataColumn("G_CODE", GetType(String)))
                .Add(New DataColumn("MEMO", GetType(String)))
            End With

            '指定された場合だけ
            If TargetDay <> "" Then

                'ファイル格納領域
                Dim ary_Files As New ArrayList
                ' Matches files whose names begin with TargetDay and end in .dat, so a TargetDay
                ' of six digits picks up every file for that day regardless of what follows the
                ' date.
                Dim ary_tmp() As String = Directory.GetFiles(Path_Data_Epg, TargetDay & "*.dat")

                'ファイル格納
                ary_Files.AddRange(ary_tmp)

                Dim f As String
                Dim cols() As String
                Dim buf As String

                'ファイル毎に処理を行う
                For Each f In ary_Files

                    'ファイルが存在していればデータを全て読み込む
                    Using fs As New FileStream(f, FileMode.OpenOrCreate, FileAccess.Read)
                        Using sr As New StreamReader(fs, enc_jis)

                            'データを追加
                            Do Until sr.EndOfStream = True
                                ' The file name is put in front so it fills FILE_NAME. The line's
                                ' own comma fields then fill ID, CHANNEL_FILENAME and the rest in
                                ' column order. Fields past the 20th are kept whole in MEMO.
                                ' A comma inside a field shifts every later column.
                                buf = Path.GetFileName(f) & "," & sr.ReadLine
                                ' The limit of dt.Columns.Count (21) makes the last piece take the
                                ' rest of the line, so the ItemArray is never longer than the
                                ' column list.
                                cols = buf.Split(New Char() {","c}, dt.Columns.Count)
                                dr = dt.NewRow
                                dr.ItemArray = cols
                                dt.Rows.Add(dr)
                            Loop
                        End Using
                    End Using
                Next

                '日付の指定が無い場合（一般的な）
            Else
                ' The same parsing as the TargetDay branch, repeated for each of the seven days.
                Dim f As String
                Dim cols() As String
                Dim buf As String

                '7日分
                For i As Integer = 0 To 6

                    Dim ary_Files As New ArrayList

                    '0時~4時台の場合の判定
                    If Now.Hour >= 0 And Now.Hour <= 4 Then
                        '前日から取得する
                        TargetDay = Format(Now.Date.AddDays(i - 1), "yyMMdd")
                    Else
                        '当日から取得する（5時から始まる）
                        TargetDay = Format(Now.Date.AddDays(i + 0), "yyMMdd")
                    End If

                    '選択された日のデータを全て取得する
                    Dim ary_tmp() As String = Directory.GetFiles(Path_Data_Epg, TargetDay & "*.dat")

                    'ファイル格納
                    ary_Files.AddRange(ary_tmp)

                    'ファイル毎に処理を行う
                    For Each f In ary_Files

                        'ファイルが存在していればデータを全て読み込む
                        Using fs As New FileStream(f, FileMode.OpenOrCreate, FileAccess.Read)
                            Using sr As New StreamReader(fs, enc_jis)

                                'データを追加
                                Do Until sr.EndOfStream = True
                                    ' Same layout as above: FILE_NAME first, then the line's own
                                    ' fields.
                                    buf = Path.GetFileName(f) & "," & sr.ReadLine
                                    cols = buf.Split(New Char() {","c}, dt.Columns.Count)
                                    dr = dt.NewRow
                                    dr.ItemArray = cols
                                    dt.Rows.Add(dr)
                                Loop
                            End Using
                        End Using
                    Next

                Next

            End If

            ' The view is created only after every file has been read, so an exception partway
            ' through returns Nothing rather than a partial view.
            dv = New DataView(dt)

        Catch ex As Exception

        End Try

        Return dv

    End Function


    ''' <summary>最新の全ての予約リストを読込 FORMからの操作ではなく実施後のリスト</summary>
    ''' <returns>DataView or Nothing</returns>
    ''' <remarks>RP運用前提で、構造が他ツールとも異なる。</remarks>
    Private Function Read_dv_ReserveList() As DataView

        Dim dr As DataRow
        Dim dt As New DataTable
        Dim dv As DataView = Nothing

        Try

            ' A missing file returns Nothing with no columns built; the caller treats that as
            ' having no reserved programs.
            If File.Exists(Me.Reserve_List) Then

                With dt.Columns
                    .Add(New DataColumn("CHANNEL_NAME", GetType(String))) '01
                    .Add(New DataColumn("TITLE", GetType(String))) '02
                    .Add(New DataColumn("DATE", GetType(String))) '03
                    .Add(New DataColumn("START_TIME", GetType(String))) '04
                    .Add(New DataColumn("END_TIME", GetType(String))) '05
                    .Add(New DataColumn("POST_MESSAGE", GetType(String))) '06
                End With

                ' Each of the six fields is copied into the merged table by column name, except
                ' that SEARCH_WORD is left empty for these rows.
                Using fs As New FileStream(Me.Reserve_List, FileMode.OpenOrCreate, FileAccess.Read)
                    Using sr As New StreamReader(fs, Me.enc_jis)
                        Do Until sr.EndOfStream = True
                            dr = dt.NewRow
                            ' Each line gives up to 6 fields, in column order. Anything past
                            ' the fifth comma stays in POST_MESSAGE.
                            dr.ItemArray = sr.ReadLine.Split(New Char() {","c}, dt.Columns.Count)
                            dt.Rows.Add(dr)
                        Loop
                    End Using
                End Using

                ' A file that exists but is empty still gives a non-Nothing view with zero rows.
                dv = New DataView(dt)

            End If
        Catch ex As Exception

        End Try

        Return dv

    End Function


    ''' <summary>[ー] チャンネル定義読込</summary>
    ''' <remarks></remarks>
    Private Sub Read_Channel()
        Try

            'チャンネル設定のDataView
            dv_Channel = ClassMain.Read_dv_UserChannel(Me.User_ChannelList)

            'チャンネルハッシュを作成(Code=Key,Name=Value)
            For i As Integer = 0 To Me.dv_Channel.Count - 1
                ' A repeated CHANNEL_CODE keeps the name from its first entry.
                If Not Me.hash_Channel.ContainsKey(Me.dv_Channel.Item(i)("CHANNEL_CODE")) Then
                    Me.hash_Channel.Add(Me.dv_Channel.Item(i)("CHANNEL_CODE"), Me.dv_Channel.Item(i)("CHANNEL_NAME"))
                End If
            Next

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>[--] 表示対象となるデータに調整 DV→DT DT→DV</summary>
    ''' <param name="dv_Program"></param>
    ''' <returns>DataView or Nothing</returns>
    ''' <remarks>datagridviewに表示する為のデータを作成する</remarks>
    Private Function ReMake_dv_Program(ByVal dv_Program As DataView) As DataView

        Dim dt_ReservedProgram As New DataTable
        Dim dr_Program As DataRow = Nothing
        Dim dv_ReservedProgram As New DataView
        Dim dv_tmp As New DataView

        Dim i_tmp As Integer = 0

        Dim filter As String = ""
        Dim dv_Result As DataView = Nothing

        Try

            ' Returns Nothing when there are no chase lines and no reserve list. Or evaluates both
            ' sides, which is harmless here because neither side has a side effect.
            If Me.ary_ChaseList.Count > 0 Or Me.dv_ReserveList IsNot Nothing Then

                ' Column order puts the columns users see first (CHECK to SEARCH_WORD), then the
                ' copied EPG fields, then POST_MESSAGE.
                With dt_ReservedProgram.Columns
                    ' Boolean (1 and 0 are stored as True and False): Mono's check box cell ticks only a
                    ' Boolean value.
                    .Add(New DataColumn("CHECK", GetType(Boolean))) '00
                    .Add(New DataColumn("CHANNEL_NAME", GetType(String))) '01
                    .Add(New DataColumn("TITLE", GetType(String))) '02
                    .Add(New DataColumn("DATE", GetType(String))) '03
                    .Add(New DataColumn("START_TIME", GetType(String))) '04
                    .Add(New DataColumn("END_TIME", GetType(String))) '05
                    .Add(New DataColumn("SEARCH_WORD", GetType(String))) '06
                    .Add(New DataColumn("FILE_NAME", GetType(String))) '07
                    .Add(New DataColumn("ID", GetType(String))) '08

                    .Add(New DataColumn("CHANNEL_FILENAME", GetType(String))) '09
                    .Add(New DataColumn("CHANNEL_CODE", GetType(String))) '10
                    .Add(New DataColumn("DATA_DATE_Y", GetType(String))) '11
                    .Add(New DataColumn("DATA_DATE_M", GetType(String))) '12
                    .Add(New DataColumn("DATA_DATE_D", GetType(String))) '13
                    .Add(New DataColumn("YYYYMMDD", GetType(String))) '14
                    .Add(New DataColumn("SUB_TITLE", GetType(String))) '15
                    .Add(New DataColumn("DETAIL", GetType(String))) '16
                    .Add(New DataColumn("GENRE", GetType(String))) '17
                    .Add(New DataColumn("GENRE_SUB", GetType(String))) '18
                    .Add(New DataColumn("ENCHO_FLAG", GetType(String))) '19
                    .Add(New DataColumn("ICON_NEWENDREP", GetType(String))) '20
                    .Add(New DataColumn("ICON_OTHER", GetType(String))) '21
                    .Add(New DataColumn("URL", GetType(String))) '22
                    .Add(New DataColumn("IEPG_URL", GetType(String))) '23
                    .Add(New DataColumn("G_CODE", GetType(String))) '24
                    .Add(New DataColumn("MEMO", GetType(String))) '25

                    .Add(New DataColumn("POST_MESSAGE", GetType(String))) '26

                End With

                '本体が実施した予約リストを反映
                If Me.dv_ReserveList IsNot Nothing Then

                    For i As Integer = 0 To Me.dv_ReserveList.Count - 1

                        'レコードを作成
                        dr_Program = dt_ReservedProgram.NewRow()

                        ' Rows from the host's reserve list are always ticked; 1 is stored as True
                        ' in the Boolean column.
                        dr_Program("CHECK") = 1
                        dr_Program("CHANNEL_NAME") = Me.dv_ReserveList(i)("CHANNEL_NAME")
                        dr_Program("TITLE") = Me.dv_ReserveList(i)("TITLE")
                        dr_Program("DATE") = Me.dv_ReserveList(i)("DATE")
                        dr_Program("START_TIME") = Me.dv_ReserveList(i)("START_TIME")
                        dr_Program("END_TIME") = Me.dv_ReserveList(i)("END_TIME")
                        ' Filling the EPG-only columns with "" keeps them as strings rather than
                        ' DBNull for reserve-list rows; YYYYMMDD in particular stays empty, which
                        ' affects the sort in Load.
                        dr_Program("SEARCH_WORD") = ""
                        dr_Program("FILE_NAME") = ""
                        dr_Program("ID") = ""

                        dr_Program("CHANNEL_FILENAME") = ""
                        dr_Program("CHANNEL_CODE") = ""
                        dr_Program("DATA_DATE_Y") = ""
                        dr_Program("DATA_DATE_M") = ""
                        dr_Program("DATA_DATE_D") = ""
                        dr_Program("YYYYMMDD") = ""
                        dr_Program("SUB_TITLE") = ""
                        dr_Program("DETAIL") = ""
                        dr_Program("GENRE") = ""
                        dr_Program("GENRE_SUB") = ""
                        dr_Program("ENCHO_FLAG") = ""
                        dr_Program("ICON_NEWENDREP") = ""
                        dr_Program("ICON_OTHER") = ""
                        dr_Program("URL") = ""
                        dr_Program("IEPG_URL") = ""
                        dr_Program("G_CODE") = ""
                        dr_Program("MEMO") = ""

                        ' POST_MESSAGE is filled only for reserve-list rows; EPG rows get ""
                        ' instead.
                        dr_Program("POST_MESSAGE") = Me.dv_ReserveList(i)("POST_MESSAGE")

                        'レコードを追加
                        dt_ReservedProgram.Rows.Add(dr_Program)

                    Next

                End If

                'リストに登録された設定から予約リストを抽出
                For i As Integer = 0 To Me.ary_ChaseList.Count - 1

                    'チャンネルコードの指定があれば
                    If InStr(Me.ary_ChaseList(i), ",") > 0 Then
                        If filter <> "" Then filter = filter & " OR "
                        ' Each entry becomes one OR-ed clause. For example, "101,News" gives
                        ' (CHANNEL_CODE = '101' AND TITLE LIKE '%News%'). Single quotes are
                        ' doubled so that a word like O'Brien stays inside its string literal.
                        filter = filter & "(CHANNEL_CODE = '" & Me.ary_ChaseList.Item(i).ToString.Split(",")(0).Replace("'", "''") & "' AND TITLE LIKE '%" & Me.ary_ChaseList.Item(i).ToString.Split(",")(1).Replace("'", "''") & "%')"
                    End If

                Next
                ' This sets RowFilter on the same view object held in the form's dv_Program field,
                ' so the filter stays on that view after this method returns. An empty filter
                ' shows all rows, but the check below then adds none.
                dv_Program.RowFilter = filter

                '抽出された予約ワードがあるか
                If filter <> "" AndAlso dv_Program.Count > 0 Then

                    'フィルタをかけたDVを検索
                    For i As Integer = 0 To dv_Program.Count - 1

                        '終了日時が日付として有効な場合にレコードを追加
                        If IsDate(dv_Program(i)("DATA_DATE_Y") & "/" & dv_Program(i)("DATA_DATE_M") & "/" & dv_Program(i)("DATA_DATE_D") & " " & dv_Program(i)("END_TIME")) Then

                            ' The implicit String-to-Date conversion uses the current culture, the
                            ' same as the IsDate check just above.
                            Dim dt As Date = dv_Program(i)("DATA_DATE_Y") & "/" & dv_Program(i)("DATA_DATE_M") & "/" & dv_Program(i)("DATA_DATE_D") & " " & dv_Program(i)("END_TIME")

                            '現在時間が終了時間であった番組以降（過ぎたものは除外）
                            If Now > dt Then
                            Else
                                'レコードを作成
                                dr_Program = dt_ReservedProgram.NewRow()

                                ' Rows are ticked when the program ends within two days. For
                                ' example, at 10:00 a program ending two days later at 10:00 is
                                ' ticked, but one ending at 10:01 is not.
                                If Now.AddDays(2) >= dt Then
                                    dr_Program("CHECK") = 1
                                Else
                                    dr_Program("CHECK") = 0
                                End If

                                ' The Hashtable indexer returns Nothing for an unknown code, which
                                ' leaves the channel name blank.
                                If Me.hash_Channel(dv_Program(i)("CHANNEL_CODE")) Is Nothing Then
                                    dr_Program("CHANNEL_NAME") = ""
                                Else
                                    dr_Program("CHANNEL_NAME") = Me.hash_Channel(dv_Program(i)("CHANNEL_CODE")).ToString
                                End If

                                dr_Program("TITLE") = dv_Program(i)("TITLE")
                                dr_Program("DATE") = dv_Program(i)("DATA_DATE_Y") & "/" & dv_Program(i)("DATA_DATE_M") & "/" & dv_Program(i)("DATA_DATE_D")
                                dr_Program("START_TIME") = dv_Program(i)("START_TIME")
                                dr_Program("END_TIME") = dv_Program(i)("END_TIME")
                                dr_Program("SEARCH_WORD") = ""

                                ' Records the first chase entry, in list order, whose channel code
                                ' equals the row's and whose word appears in the title. The
                                ' RowFilter LIKE follows the DataTable's CaseSensitive setting,
                                ' which defaults to False, while InStr here follows Option
                                ' Compare. So a title that matches only by letter case can still
                                ' leave SEARCH_WORD empty.
                                For k As Integer = 0 To Me.ary_ChaseList.Count - 1
                                    If InStr(Me.ary_ChaseList.Item(k), ",") > 0 Then
                                        ' The comparison is between a String and the row's Object
                                        ' value, which Visual Basic resolves late-bound.
                                        If Me.ary_ChaseList.Item(k).ToString.Split(",")(0) = dv_Program(i)("CHANNEL_CODE") Then
                                            If InStr(dv_Program(i)("TITLE"), Me.ary_ChaseList.Item(k).ToString.Split(",")(1)) > 0 Then
                                                dr_Program("SEARCH_WORD") = Me.ary_ChaseList.Item(k).ToString.Split(",")(1)
                                                Exit For
                                            End If

                                        End If
                                    End If
                                Next

                                dr_Program("FILE_NAME") = dv_Program(i)("FILE_NAME")
                                dr_Program("ID") = dv_Program(i)("ID")

                                dr_Program("CHANNEL_FILENAME") = dv_Program(i)("CHANNEL_FILENAME")
                                dr_Program("CHANNEL_CODE") = dv_Program(i)("CHANNEL_CODE")
                                dr_Program("DATA_DATE_Y") = dv_Program(i)("DATA_DATE_Y")
                                dr_Program("DATA_DATE_M") = dv_Program(i)("DATA_DATE_M")
                                dr_Program("DATA_DATE_D") = dv_Program(i)("DATA_DATE_D")
                                ' YYYYMMDD repeats the DATE text and serves as the sort key in
                                ' Load.
                                dr_Program("YYYYMMDD") = dv_Program(i)("DATA_DATE_Y") & "/" & dv_Program(i)("DATA_DATE_M") & "/" & dv_Program(i)("DATA_DATE_D")
                                dr_Program("SUB_TITLE") = dv_Program(i)("SUB_TITLE")
                                dr_Program("DETAIL") = dv_Program(i)("DETAIL")
                                dr_Program("GENRE") = dv_Program(i)("GENRE")
                                dr_Program("GENRE_SUB") = dv_Program(i)("GENRE_SUB")
                                dr_Program("ENCHO_FLAG") = dv_Program(i)("ENCHO_FLAG")
                                dr_Program("ICON_NEWENDREP") = dv_Program(i)("ICON_NEWENDREP")
                                dr_Program("ICON_OTHER") = dv_Program(i)("ICON_OTHER")
                                dr_Program("URL") = dv_Program(i)("URL")
                                dr_Program("IEPG_URL") = dv_Program(i)("IEPG_URL")
                                dr_Program("G_CODE") = dv_Program(i)("G_CODE")
                                dr_Program("MEMO") = dv_Program(i)("MEMO")

                                ' Nothing is checked against the reserve-list rows already added,
                                ' so a program that is both reserved and matched by the chase list
                                ' appears twice.
                                dr_Program("POST_MESSAGE") = ""

                                'レコードを追加
                                dt_ReservedProgram.Rows.Add(dr_Program)

                            End If

                        End If

                    Next

                End If

                '新しいdv
                dv_Result = New DataView(dt_ReservedProgram)

            End If
        Catch ex As Exception
            ' dv_Result is assigned only as the last step, so after this message the method
            ' returns Nothing and Load also shows its no-target message.
            MessageBox.Show(ex.Message)
        End Try

        Return dv_Result

    End Function


    ''' <summary>[X] 追跡リスト読込</summary>
    ''' <remarks>各行をArrayListに格納</remarks>
    Private Sub Read_Chase()

        Try

            ' A missing file leaves the list untouched; on the first load it is still empty.
            If File.Exists(Me.Path_Program_Chase) Then

                Me.ary_ChaseList.Clear()

                Using sr As New StreamReader(Me.Path_Program_Chase, Me.enc_jis)

                    '読み込み用バッファ定義
                    Dim readdata As String = ""

                    ' Peek returns -1 at the end of the stream, so the loop reads every line,
                    ' including the last one when it has no newline.
                    Do While sr.Peek() > -1

                        '１行ずつ読み込む
                        readdata = sr.ReadLine

                        'ブランク行は無視する
                        If readdata <> "" Then
                            ' Blankness is tested before Trim, so a line of only spaces is added
                            ' as "". Since it has no comma, ReMake_dv_Program ignores it.
                            Me.ary_ChaseList.Add(readdata.Trim)
                        End If

                    Loop

                End Using

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>[OP] キャンセル</summary>
    ''' <remarks>予約対象をキャンセル</remarks>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click

        ' The caller sees OK from this button and Yes from btn_Regist, so it can tell the two
        ' apart by DialogResult alone.
        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()

    End Sub


    ''' <summary>[ー] 一括登録</summary>
    ''' <remarks></remarks>
    Private Sub btn_Regist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Regist.Click

        ' Setting DialogResult on a form shown with ShowDialog hides it and returns Yes to the
        ' caller. The grid and its CHECK values are left as the user set them.
        Me.DialogResult = Windows.Forms.DialogResult.Yes

    End Sub

End Class
