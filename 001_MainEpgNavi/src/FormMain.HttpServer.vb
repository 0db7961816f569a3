Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports System.Data.OleDb

Partial Public Class FormMain
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region " 取得・放送中番組用変数定義 "

#End Region

    ''' <summary>
    ''' Handles one HTTP request on the given connection. It reads the first chunk, takes the method
    ''' and path from the request line and routes by path. Pages behind a session need a valid
    ''' session query parameter, while the login page and the login POST to menu.htm do not. Every
    ''' reply that gets this far is an HTTP/1.0 200 with an HTML body, and then the connection is
    ''' closed.
    ''' </summary>
    Public Sub run(ByVal client As TcpClient)
        Dim recv_data As String = ""
        ''デコードした文字列を格納するための変数
        Dim method As String = ""
        ' Holds the form-body line found in a POST, such as "date=250314&channel=XX", or
        ' "password=...".
        Dim data As String = ""
        Dim string_Buffer As String = ""
        Dim url_buf As String = ""
        Dim username As String = ""
        Dim password As String = ""
        Dim str_Session_Get As String = ""
        Dim str_New_Ses As String = ""
        Dim channel As String = ""

        '受信して、クライアントに送信する
        Dim bytes As Byte() = New [Byte](1024) {}
        ' Count of bytes returned by the latest Read. Only that many bytes are decoded.
        Dim totalbytes As Int32
        Dim str_Buf As String = ""
        Dim tmp_str As String

        ' Any exception in parsing, routing or writing ends up in the message box below. If it
        ' happens before the Write, nothing is sent to the client.
        Try
            Using stream As NetworkStream = client.GetStream()

                '最初のデータ受信
                totalbytes = stream.Read(bytes, 0, bytes.Length)
                ' Only one Read is done here, so the request line and headers must arrive in the
                ' first 1025 bytes (VB array bounds are inclusive). The text is decoded with the
                ' system default code page.
                recv_data = Encoding.Default.GetString(bytes, 0, totalbytes)

                ' An empty read leaves method and url_buf empty. That request then fails every
                ' path test and reaches the final Else branch.
                If recv_data <> "" Then
                    'POSTかGETを調べれるよう'\r 'でデータ分割
                    '0ならPOSTデータかヘッダ
                    'ヘッダの1行目がGETで、POSTがかならずあるとは限らない
                    tmp_str = recv_data.Split(vbCr)(0)
                    ' For "GET /menu.htm?session=ab HTTP/1.1", method becomes "GET" and url_buf
                    ' becomes "/menu.htm?session=ab". A request line without a space makes index
                    ' (1) throw.
                    If tmp_str <> "" Then
                        'POSTかGETが取得できる
                        method = tmp_str.Split(" ")(0)
                        'ファイル名が取得できる
                        url_buf = tmp_str.Split(" ")(1)
                    End If
                End If

                ''HTTPメソッド別で処理スイッチング
                'string_Bufferにサイトデータを挿入
                session = Get_Param(url_buf, "session")

                ' Check_Session also pushes the session's expiry forward. The routes below match
                ' with InStr, so a path is found anywhere in url_buf, query string included.
                If Check_Session(session, cls_Config.nud_HttpTimeout) = True Then
                    If InStr(url_buf, "/menu.htm") > 0 Then
                        string_Buffer = My.Resources.menu.Replace("%SESSION%", session)
                    ElseIf InStr(url_buf, "/epg.htm") > 0 Then
                        ' The epg form POSTs to epg.htm?session=..., so the session comes from the
                        ' URL and the date and channel come from the body. The body line is found
                        ' by looking for "date=" among the CR-split lines.
                        If method = "POST" Then
                            For Each tmp_str In recv_data.Trim.Split(vbCr)
                                If InStr(tmp_str, "date=") > 0 Then
                                    data = tmp_str
                                End If
                            Next

                            channel = Get_Param(data, "channel")

                            ' When the body did not arrive with the headers, one more blocking
                            ' Read fetches it and the search is repeated.
                            If data = "" Then
                                '再読み込み
                                totalbytes = stream.Read(bytes, 0, bytes.Length)
                                recv_data = Encoding.Default.GetString(bytes, 0, totalbytes)

                                For Each tmp_str In recv_data.Trim.Split(vbCr)
                                    If InStr(tmp_str, "date=") > 0 Then
                                        data = tmp_str
                                    End If
                                Next
                            End If

                            ' url_buf now holds the form body. Get_Param handles text with no "?",
                            ' so the date, time, channel and page calls below read the posted
                            ' fields.
                            url_buf = data

                        End If

                        ' For a GET the parameters come from the query string. Empty values are
                        ' defaulted inside Get_Epg.
                        string_Buffer = Get_Epg(Get_Param(url_buf, "date"), Get_Param(url_buf, "time"), Get_Param(url_buf, "channel"), Get_Param(url_buf, "page"))
                    ElseIf InStr(url_buf, "/search.htm") > 0 Then
                        string_Buffer = "<html><body>【EpgNavi ﾓﾊﾞｲﾙ】</br></br>まだ実装されていません。</br><a href='menu.htm?session=" + session + "'>メニューへ</a></body></html>"
                    ElseIf InStr(url_buf, "/reserved.htm") > 0 Then
                        string_Buffer = Get_Rec()
                    ElseIf InStr(url_buf, "/new.htm") > 0 Then
                        string_Buffer = "<html><body>【EpgNavi ﾓﾊﾞｲﾙ】</br></br>まだ実装されていません。</br><a href='menu.htm?session=" + session + "'>メニューへ</a></body></html>"
                    ElseIf InStr(url_buf, "/edit.htm") > 0 Then
                        string_Buffer = "<html><body>【EpgNavi ﾓﾊﾞｲﾙ】</br></br>まだ実装されていません。</br><a href='menu.htm?session=" + session + "'>メニューへ</a></body></html>"
                    ElseIf InStr(url_buf, "/delete.htm") > 0 Then
                        string_Buffer = "<html><body>【EpgNavi ﾓﾊﾞｲﾙ】</br></br>まだ実装されていません。</br><a href='menu.htm?session=" + session + "'>メニューへ</a></body></html>"
                    ElseIf InStr(url_buf, "/detail.htm") > 0 Then
                        ' file is checked against the EPG data folder inside Get_Detail before
                        ' anything is read.
                        string_Buffer = Get_Detail(Get_Param(url_buf, "file"), Get_Param(url_buf, "id"))
                    ElseIf InStr(url_buf, "/get_epg.htm") > 0 Then
                        'デリゲート付きでInvoke
                        Me.Invoke(dlg_GetEpg)

                        ' Invoke waits for the delegate to finish on the UI thread, so this reply
                        ' is written only after it returns.
                        string_Buffer = "<html><body>【EpgNavi ﾓﾊﾞｲﾙ】</br></br>取得開始しました。</br>しばらくしてからアクセスしてください。</br><a href='menu.htm?session=" + session + "'>メニューへ</a></body></html>"
                    Else
                        ' A valid session with an unknown path, including "/", lands here.
                        string_Buffer = "<html>URL不正</html>" & vbCrLf
                    End If
                ElseIf InStr(url_buf, "/index.htm") > 0 Or _
                    url_buf = "/" Then
                    ' Both "/index.htm" and "/" show the login form, which POSTs the password to
                    ' menu.htm.
                    string_Buffer = "<html><body>【EpgNavi ﾛｸﾞｲﾝ】</br>" & _
                        "<form action='menu.htm' method='POST'>" & _
                        "パスワード</br>" & _
                        "<input name='password' type='password' ></br>" & _
                        "<input type='submit' value='ログイン'>" & _
                        "</form>" & _
                        "</body></html>"
                ElseIf InStr(url_buf, "/menu.htm") > 0 Then
                    ' Without a valid session, only a POST to menu.htm is treated as a login
                    ' attempt. A GET gets the "invalid data" page.
                    If method = "POST" Then
                        'menu.htmでセッション未確認=login.htmからポストされたか否か

                        For Each tmp_str In recv_data.Trim.Split(vbCr)
                            ' The last CR-split line containing "password=" wins.
                            If InStr(tmp_str, "password=") > 0 Then
                                data = tmp_str
                            End If
                        Next

                        password = Get_Param(data, "password")

                        'login.htmでポストされたか
                        If data = "" Then
                            '再読み込み
                            totalbytes = stream.Read(bytes, 0, bytes.Length)
                            recv_data = Encoding.Default.GetString(bytes, 0, totalbytes)

                            For Each tmp_str In recv_data.Trim.Split(vbCr)
                                If InStr(tmp_str, "password=") > 0 Then
                                    data = tmp_str
                                End If
                            Next

                            password = Get_Param(data, "password")
                        End If

                        ' On a match, the session token is the encrypted timestamp plus password.
                        ' Two logins in the same second give the same token, and the Is Nothing
                        ' check keeps it from being added twice.
                        If password = cls_Config.txt_HttpPassword Then
                            'パスワード一致ならセッション
                            session = EncryptString(Format(Now(), "yyyy/MM/dd HH:mm:ss") + password, CryptoKey)

                            'セッションを配列に格納
                            If hash_Session(session) Is Nothing Then
                                ' The stored value is the expiry time, now plus the configured
                                ' timeout in seconds.
                                hash_Session.Add(session, Now.AddSeconds(cls_Config.nud_HttpTimeout))
                            End If

                            string_Buffer = My.Resources.menu.Replace("%SESSION%", session)
                        Else
                            string_Buffer = "<html><body>【EpgNavi ﾓﾊﾞｲﾙ】</br></br>パスワードが違います</br></br><a href='index.htm'>ログイン画面へ戻る</a></body></html>"
                        End If
                    Else
                        ' Reached by a GET to menu.htm that has no valid session.
                        string_Buffer = "<html><body>【EpgNavi ﾓﾊﾞｲﾙ】</br></br>データが不正です</br></br><a href='index.htm'>ログイン画面へ戻る</a></body></html>"
                    End If
                Else
                    ' Any other request, including a protected page with an expired or unknown
                    ' session, clears every stored session, so every client must log in again.
                    hash_Session.Clear()
                    string_Buffer = "<html><body>【EpgNavi ﾓﾊﾞｲﾙ】</br></br>URLが不正</br>または</br>セッションがタイムアウトしました。</br>もう一度ログイン処理してください。</br></br><a href='index.htm'>ログイン画面へ戻る</a></body></html>"
                End If

                ''ヘッダーを付けて返す
                'IE6でテキスト表示されるための工夫がheaderにはいっている
                Dim header As String = ""
                'html start
                header = "HTTP/1.0 200 OK" & vbCrLf
                header = header + "Proxy-Connection: close" & vbCrLf
                header = header + "Connection: close" & vbCrLf
                header = header + "Content-Type: text/html" & vbCrLf
                header = header + "Pragma: no-cache" & vbCrLf
                ' The blank line ends the headers. No Content-Length is sent, so the end of the
                ' body is marked by closing the connection.
                header = header + "Cache-Control: no-cache" & vbCrLf + vbCrLf
                'html body
                header = header + string_Buffer & vbCrLf

                'Write用にbyte型の変数を定義
                Dim byte_workBuffer As Byte() = System.Text.Encoding.Default.GetBytes(header)
                'ここでHTML送信
                stream.Write(byte_workBuffer, 0, byte_workBuffer.Length)
                ' The client is closed inside the Using block. The stream is disposed when the
                ' block exits.
                client.Close()
                '最後のサイトデータをクリア
                System.GC.Collect()

            End Using    'networkStream close
        Catch e As Exception
            ' The failure is reported only on this machine, as a modal message box.
            MessageBox.Show("失敗しました：" & e.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Runs each EPG plugin in turn. The exe path is Path_Plugin_GetEpg plus the Name of a
    ''' mnu_GetEpg drop-down item plus ".exe". It updates the status label, so it must run on the UI
    ''' thread, for example through Invoke from run().
    ''' </summary>
    Private Sub Get_Epg()
        Dim args As String = ""
        Dim t As System.Windows.Forms.ToolStripMenuItem
        Dim p As System.Diagnostics.Process

        ' With cmb_GetEpgDays = 3 the plugins get "DAYS=3". With 0 or less they get no arguments.
        If cls_Config.cmb_GetEpgDays > 0 Then
            args = "DAYS=" & cls_Config.cmb_GetEpgDays

        End If

        For Each t In mnu_GetEpg.DropDownItems
            ' Menu items with no matching exe are skipped.
            If System.IO.File.Exists(Path_Plugin_GetEpg + t.Name + ".exe") = True Then

                ToolStripStatusLabel1.Text = Format(Now(), "yyyy/MM/dd HH:mm:ss") + "：番組表取得中です...。(" + t.Name + ")"
                p = System.Diagnostics.Process.Start(Path_Plugin_GetEpg + t.Name + ".exe", args)

                ' WaitForExit blocks the calling thread, so plugins run one at a time and the
                ' method returns only after the last one exits.
                p.WaitForExit()

                p.Close()
                p.Dispose()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the value of one name=value pair, or "" when it is missing. Only the text after the
    ''' first "?" is used. Values are not URL-decoded, the last duplicate wins, and the value is
    ''' everything after the first "=". For example, ("/epg.htm?session=ab==&amp;date=250314",
    ''' "session") gives "ab==".
    ''' </summary>
    Private Function Get_Param(ByVal URL As String, ByVal param_name As String) As String
        Get_Param = ""
        Dim tmp As String

        Try
            If InStr(URL, "?") > 0 Then
                URL = URL.Split("?")(1)
            End If

            For Each tmp In URL.Split("&")
                If InStr(tmp, "=") > 0 Then
                    If tmp.Split("=")(0).Trim = param_name Then
                        Get_Param = Mid(tmp, InStr(tmp, "=") + 1).Trim
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' True only when param is a stored session whose expiry is not yet past. On success the expiry
    ''' slides to now plus timeout seconds. Unknown or empty keys, expired entries and exceptions
    ''' all return False. Expired entries are left in the table.
    ''' </summary>
    Private Function Check_Session(ByVal param As String, ByVal timeout As Integer) As Boolean
        Check_Session = False
        Try
            If Not hash_Session(param) Is Nothing Then
                If hash_Session(param) >= Now Then
                    Check_Session = True

                    hash_Session(param) = Now.AddSeconds(timeout)
                End If
            End If
        Catch ex As Exception

        End Try

        Return Check_Session
    End Function

    ''' <summary>
    ''' Builds the mobile EPG page for one date and channel. It has a date/channel form that posts
    ''' back to epg.htm and then one template row per program. str_Date uses the yyMMdd format of
    ''' the data files.
    ''' </summary>
    Private Function Get_Epg(ByVal str_Date As String, _
                                ByVal str_Time As String, _
                                ByVal str_Channel As String, _
                                ByVal str_Page As String) As String
        Dim epg As String = ""
        ''デコードした文字列を格納するための変数
        Dim selected As String = ""
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim dt_temp As DateTime

        Try
            If str_Date = "" Then
                str_Date = Format(Now(), "yyMMdd")
                dt_temp = Now()
            Else
                ' "250314" becomes "2025/03/14 00:00:00". If that is not a valid date, the heading
                ' uses today, but the data is still read with the given str_Date.
                If IsDate("20" & Mid(str_Date, 1, 2) & "/" & Mid(str_Date, 3, 2) & "/" & Mid(str_Date, 5, 2) & " 00:00:00") Then
                    dt_temp = "20" & Mid(str_Date, 1, 2) & "/" & Mid(str_Date, 3, 2) & "/" & Mid(str_Date, 5, 2) & " 00:00:00"
                Else
                    dt_temp = Now()
                End If
            End If

            If str_Time = "" Then
                str_Time = Format(Now(), "HH")
            End If

            ' The program data is loaded by the date string, so a date with no data file yields
            ' the "no data" row or an error message.
            Dim dv_Program As DataView = ClassMain.Read_dv_Program(str_Date, Path_Data_Epg)
            Dim dv_Reserved As DataView = ClassMain.Read_dv_Reserved(Path_Data_Rec)


            If str_Channel = "" Then
                ' The default channel is the first user channel. An empty dv_UserChannel throws
                ' here, and the catch returns the HTML built so far.
                str_Channel = dv_UserChannel(0).Item("CHANNEL_CODE")
            End If

            epg = epg & "<html><head><title>EpgNavi</title></head><body>【EpgNavi 番組表】</br>" & _
                "<form action='epg.htm?session=" + session + "' method='POST'>" & vbCrLf

            epg = epg & "<select name='date'>" & vbCrLf
            ' Offers today through today+7, eight options. An option is marked selected when its
            ' yyMMdd equals str_Date.
            For i = 0 To 7
                selected = ""
                If Format(Now().AddDays(i), "yyMMdd") = str_Date Then
                    selected = "selected"
                End If
                epg = epg & "<option value='" & Format(Now().AddDays(i), "yyMMdd") & "' " & selected & ">" & Format(Now().AddDays(i), "MM月dd日(ddd)") & "</option>" & vbCrLf
            Next
            epg = epg & "</select></br>" & vbCrLf

            epg = epg & "<select name='channel'>"
            For j = 0 To dv_UserChannel.Count - 1
                selected = ""
                If dv_UserChannel(j).Item("CHANNEL_CODE") = str_Channel Then
                    selected = "selected"
                End If
                epg = epg & "<option value='" & dv_UserChannel(j).Item("CHANNEL_CODE") & "' " & selected & ">" & dv_UserChannel(j).Item("CHANNEL_NAME") & "</option>" & vbCrLf
            Next
            epg = epg & "</select></br>" & vbCrLf


            epg = epg & "<input type='submit' value='更新'></br>" & vbCrLf

            ' The heading is blue for Saturday and red for Sunday.
            Dim weekday As String = ClassMain.Weekday_Name(DateAndTime.Weekday(dt_temp))

            If weekday = "土" Then
                epg = epg & "<font color='blue'>" & Format(dt_temp, "yyyy年MM月dd日(ddd)") & "</font></br>" & vbCrLf
            ElseIf weekday = "日" Then
                epg = epg & "<font color='red'>" & Format(dt_temp, "yyyy年MM月dd日(ddd)") & "</font></br>" & vbCrLf
            Else
                epg = epg & Format(dt_temp, "yyyy年MM月dd日(ddd)") & "</br>" & vbCrLf
            End If
            ' Single quotes are doubled for the RowFilter literal, so "A'B" becomes
            ' CHANNEL_CODE='A''B'.
            dv_Program.RowFilter = "CHANNEL_CODE='" & str_Channel.Replace("'", "''") & "'"
            ' Sorting by the date parts before START_TIME keeps programs after midnight behind the
            ' previous evening's programs in the same file.
            dv_Program.Sort = "DATA_DATE_Y,DATA_DATE_M,DATA_DATE_D,START_TIME"

            If dv_Program.Count > 0 Then
                For k = 0 To dv_Program.Count - 1
                    ' Titles pass through EscapeString before they are placed in the template.
                    ' FILE and ID fill the template's placeholders as stored.
                    epg = epg & My.Resources.epg.Replace("%SESSION%", session).Replace("%START_TIME%", dv_Program(k).Item("START_TIME")).Replace("%END_TIME%", dv_Program(k).Item("END_TIME")).Replace("%TITLE%", EscapeString(dv_Program(k).Item("TITLE"))).Replace("%FILE%", dv_Program(k).Item("FILE_NAME")).Replace("%ID%", dv_Program(k).Item("ID")) & vbCrLf
                Next
            Else
                epg = epg & "<hr>データがありませんでした。</br>" & vbCrLf
            End If

            epg = epg & "</form></br><a href='menu.htm?session=" + session + "'>メニューへ</a></body></html>" & vbCrLf

        Catch ex As Exception
            ' On error a message box is shown on this machine, and the partial HTML is still
            ' returned.
            MessageBox.Show(ex.Message)
        End Try

        Return epg
    End Function

    ''' <summary>
    ''' Builds the reservation list page. Rows are sorted with LOOP_DATE_SORT first, so repeating
    ''' reservations are grouped ahead of dated ones.
    ''' </summary>
    Private Function Get_Rec() As String
        Dim epg As String = ""
        ''デコードした文字列を格納するための変数
        Dim i As Integer
        Dim dt_temp As DateTime = Now()
        Dim str_Date As String = ""
        Dim str_Time As String = ""

        Try

            Dim dv_Reserved As DataView = ClassMain.Read_dv_Reserved(Path_Data_Rec)

            dv_Reserved = ClassMain.Remake_dv_Reserved(dv_Reserved)

            epg = epg & "<html><head><title>EpgNavi</title></head><body>【EpgNavi 予約一覧】</br>" & vbCrLf

            dv_Reserved.Sort = "LOOP_DATE_SORT,START_DATE_Y,START_DATE_M,START_DATE_D,START_TIME"

            If dv_Reserved.Count > 0 Then
                For i = 0 To dv_Reserved.Count - 1
                    ' A repeating reservation shows "毎" + LOOP_DATE + "曜日", for example "毎月曜日" for
                    ' LOOP_DATE "月".
                    If dv_Reserved(i)("LOOP_DATE") <> "" Then
                        str_Date = "毎" & dv_Reserved(i)("LOOP_DATE") & "曜日"
                    Else
                        ' Date parts that do not form a valid date leave the date text empty.
                        If IsDate(dv_Reserved(i)("START_DATE_Y") & "/" & dv_Reserved(i)("START_DATE_M") & "/" & dv_Reserved(i)("START_DATE_D") & " 00:00:00") Then
                            dt_temp = dv_Reserved(i)("START_DATE_Y") & "/" & dv_Reserved(i)("START_DATE_M") & "/" & dv_Reserved(i)("START_DATE_D") & " 00:00:00"
                            str_Date = Format(dt_temp, "yyyy年MM月dd日(ddd)")
                        Else
                            str_Date = ""
                        End If
                    End If
                    ' The channel is shown by name, looked up from hash_ChannelName by
                    ' CHANNEL_CODE.
                    epg = epg & My.Resources.reserved.Replace("%SESSION%", session).Replace("%DATE%", str_Date).Replace("%CHANNEL%", hash_ChannelName(dv_Reserved(i)("CHANNEL_CODE"))).Replace("%START_TIME%", dv_Reserved(i)("START_TIME")).Replace("%END_TIME%", dv_Reserved(i)("END_TIME")).Replace("%TITLE%", EscapeString(dv_Reserved(i)("TITLE"))).Replace("%FILE%", dv_Reserved(i)("FILE_NAME")).Replace("%ID%", dv_Reserved(i)("ID")) & vbCrLf
                Next
            Else
                epg = epg & "<hr>データがありませんでした。</br>" & vbCrLf
            End If

            epg = epg & "</br><a href='menu.htm?session=" + session + "'>メニューへ</a></body></html>" & vbCrLf

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Return epg
    End Function

    ''' <summary>
    ''' Builds the detail page for one program, found by data file name and ID. It returns "" when
    ''' the file is outside the EPG data folder, when no row matches, or on any exception.
    ''' </summary>
    Private Function Get_Detail(ByVal str_File As String, _
                                ByVal str_Id As String) As String
        Dim epg As String = ""
        ''デコードした文字列を格納するための変数
        Dim dt_temp As DateTime = Now()
        Dim str_Date As String = ""

        Try
            If Not Is_Under_Folder(Path_Data_Epg, str_File) Then
                Return epg
            End If

            Dim dv_Program As DataView = ClassMain.Read_dv_Program(Path_Data_Epg & str_File)

            ' ID quotes are doubled as in Get_Epg. Only the first matching row is used.
            dv_Program.RowFilter = "ID='" & str_Id.Replace("'", "''") & "'"

            If dv_Program.Count > 0 Then
                If IsDate(dv_Program(0)("DATA_DATE_Y") & "/" & dv_Program(0)("DATA_DATE_M") & "/" & dv_Program(0)("DATA_DATE_D") & " 00:00:00") Then
                    dt_temp = dv_Program(0)("DATA_DATE_Y") & "/" & dv_Program(0)("DATA_DATE_M") & "/" & dv_Program(0)("DATA_DATE_D") & " 00:00:00"
                    str_Date = Format(dt_temp, "yyyy年MM月dd日(ddd)")
                Else
                    str_Date = ""
                End If

                ' When the stored date is invalid, dt_temp is still Now, so %STR_DATE% receives
                ' today's yyMMdd.
                epg = epg & My.Resources.detail.Replace("%SESSION%", session).Replace("%DATE%", str_Date).Replace("%CHANNEL%", hash_ChannelName(dv_Program(0)("CHANNEL_CODE"))).Replace("%START_TIME%", dv_Program(0)("START_TIME")).Replace("%END_TIME%", dv_Program(0)("END_TIME")).Replace("%TITLE%", EscapeString(dv_Program(0)("TITLE"))).Replace("%DETAIL%", EscapeString(dv_Program(0)("DETAIL"))).Replace("%STR_DATE%", Format(dt_temp, "yyMMdd")).Replace("%CHANNEL_CODE%", dv_Program(0)("CHANNEL_CODE")) & vbCrLf

            End If
        Catch ex As Exception

        End Try

        Return epg
    End Function

    ''' <summary>
    ''' Appending "_" and taking GetDirectoryName gives the full base folder. For example,
    ''' "C:\data\epg\" becomes "C:\data\epg\_", then "C:\data\epg", and with the separator re-added,
    ''' "C:\data\epg\". A name such as "..\x.csv" resolves to "C:\data\x.csv", which fails the
    ''' case-insensitive prefix test.
    ''' </summary>
    Private Function Is_Under_Folder(ByVal str_Base As String, ByVal str_Name As String) As Boolean
        Dim dir As String = Path.GetDirectoryName(Path.GetFullPath(str_Base & "_"))
        If Not dir.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            dir = dir & Path.DirectorySeparatorChar
        End If
        Return Path.GetFullPath(str_Base & str_Name).StartsWith(dir, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Replaces path and markup characters with full-width lookalikes, so "A&lt;B&gt;:C" becomes
    ''' "A＜B＞：C" and a title cannot add tags to the page.
    ''' </summary>
    Public Function EscapeString(ByVal str As String) As String
        EscapeString = ""
        str = str.Replace("\", "￥")
        str = str.Replace("/", "／")
        str = str.Replace("*", "＊")
        str = str.Replace(":", "：")
        str = str.Replace("?", "？")
        str = str.Replace("<", "＜")
        str = str.Replace(">", "＞")
        str = str.Replace("""", "’")
        str = str.Replace("|", "｜")
        str = str.Replace(",", "，")

        Return str
    End Function

End Class
