' Looks up one program by ID in a Shift-JIS comma-separated listing file, turns its date and times
' into a program-info reply, and serves that reply once over a local TCP listener. On load, the
' form reads the listing and the user channel file into DataViews, filters both, adjusts the times
' from the cls settings, builds the shared reqMsg text and starts Listen_RD on a background
' thread. Listen_RD starts listening, then invokes SetListenerStart on the UI thread, which opens
' a URL on cls.RD_IP and cls.RD_Port carrying this machine's host name and cls.Response_Port. The
' listener accepts a single client, answers a request containing "GET / HTTP" with reqMsg, and
' then closes the form through SetClose.
Imports System.IO
Imports System.Text
Imports System.Net
Imports System.Net.Sockets

Public Class FormWait
    ''' <summary>
    ''' This one shared Shift-JIS encoding reads both data files, decodes the incoming request and
    ''' encodes reqMsg, which matches the charset named inside the reply body.
    ''' </summary>
    Private Shared enc_jis As Encoding = Encoding.GetEncoding("Shift-JIS")
    Private Shared sock As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)

    ''' <summary>
    ''' Request_URL, host and reqMsg are Shared, so they outlive a single form. FormWait_Load must
    ''' fill host and reqMsg before Listen_RD runs, because the worker thread reads them.
    ''' </summary>
    Private Shared Request_URL As String = ""
    Private Shared host As String = ""
    Private Shared Iepg_Thread As Threading.Thread = Nothing

    Private Shared reqMsg As String = ""
    Private hProcess As Process = Nothing

    Private dv_Program As DataView = Nothing
    Private dv_UserChannel As DataView = Nothing
    Public Delegate Sub SetCloseDelegate()
    Public Delegate Sub SetListenerStartDelegate()

    ''' <summary>
    ''' These delegates are bound to this instance so the listener thread can pass them to
    ''' Me.Invoke, which runs SetListenerStart and SetClose on the thread that owns the form.
    ''' </summary>
    Public dlg_Close As SetCloseDelegate = AddressOf Me.SetClose
    Public dlg_ListenerStart As SetListenerStartDelegate = AddressOf Me.SetListenerStart

    '他スレッドからの呼び出し
    '待ち受け中フォームを閉じる
    Public Sub SetClose()
        Me.Close()
    End Sub
    Public Sub SetListenerStart()
        ' The URL targets the configured RD_IP and RD_Port and embeds the host chosen in
        ' FormWait_Load plus Response_Port, the same port Listen_RD binds. It is built here, after
        ' the listener has started, not at load.
        Request_URL = "http://" & cls.RD_IP & ":" & cls.RD_Port & "/@@@@@@" & host & ":" & cls.Response_Port & "/"
        If hProcess IsNot Nothing Then
            hProcess = Nothing
        End If
        ' The configured browser is used only when Browser_Select is on and its executable exists,
        ' with the URL as its argument. Otherwise Process.Start hands the URL to the system's
        ' default handler.
        If cls.Browser_Select Then
            If File.Exists(cls.Browser_Path) Then
                Process.Start(cls.Browser_Path, Request_URL)
            Else
                Process.Start(Request_URL)
            End If
        Else
            Process.Start(Request_URL)
        End If
    End Sub
    Private Sub FormWait_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim M2_Path As String
        Dim User_Channel_Path As String

        Dim Date_Y As String
        Dim Date_M As String
        Dim Date_D As String
        Dim Start_Time As String
        Dim End_Time As String

        Dim Date_Start As Date
        Dim Date_End As Date

        Dim bl_time_change As Boolean
        Dim hour As Integer
        Dim hour2 As Integer

        Try
            M2_Path = ""
            User_Channel_Path = ""

            ' Both data paths sit under the directory two levels above GetAssmblyDirecrtory's
            ' result, through Get_UpDir_Path. cmd_FileName names the listing file.
            M2_Path = Get_UpDir_Path(GetAssmblyDirecrtory()) & "\data\epg\" & cmd_FileName
            User_Channel_Path = Get_UpDir_Path(GetAssmblyDirecrtory()) & "\user_channel.dat"

            If Not File.Exists(M2_Path) Then
                MessageBox.Show("予約情報の取得に失敗しました", "取得エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            '自動判定の場合はホスト名を取得する
            If cls.Host_Auto Then
                host = System.Net.Dns.GetHostName()
            End If
            ' Host_Select overrides Host_Auto because it runs second, and the empty check is the
            ' fallback. Because host is Shared, a value from an earlier load survives if neither
            ' flag is set.
            If cls.Host_Select Then
                host = cls.Response_HostName
            End If
            If host = "" Then
                host = System.Net.Dns.GetHostName()
            End If

            '番組情報ファイルを取得
            dv_Program = Read_dv_Program(M2_Path)
            '受信チャンネル情報を取得
            dv_UserChannel = Read_dv_UserChannel(User_Channel_Path)

            'IDフィルターをかける
            dv_Program.RowFilter = "ID = '" & Replace(cmd_ID, "'", "''") & "'"
            ' Quotes in cmd_ID are doubled above so the ID stays one string literal inside the
            ' RowFilter expression. Zero rows means the ID is absent from the listing, and nothing
            ' is started.
            If dv_Program.Count = 0 Then
                MessageBox.Show("番組情報の取得に失敗しました", "番組情報取得エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            Else
                'チャンネルコードを設定する
                dv_UserChannel.RowFilter = "CHANNEL_CODE = '" & Replace(dv_Program.Item(0).Row.Item("CHANNEL_CODE").ToString(), "'", "''") & "'"

                '番組情報とリクエストURL
                Date_Y = dv_Program.Item(0).Row.Item("DATA_DATE_Y")
                ' The channel view is now filtered to this program's CHANNEL_CODE. reqMsg later
                ' reads CHANNEL_NAME from its first row, so if no channel matches, that access
                ' throws and the Catch reports it without starting the listener.
                Date_M = dv_Program.Item(0).Row.Item("DATA_DATE_M")
                Date_D = dv_Program.Item(0).Row.Item("DATA_DATE_D")
                Start_Time = dv_Program.Item(0).Row.Item("START_TIME")
                End_Time = dv_Program.Item(0).Row.Item("END_TIME")

                bl_time_change = False

                '年、月、日、開始時間、終了時間が取得できなければエラー
                If Date_Y = "" Or Date_M = "" Or Date_D = "" Or Start_Time = "" Or End_Time = "" Then
                    MessageBox.Show("番組情報の取得に失敗しました", "番組情報取得エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If

                '開始、終了時間が24時を超える場合の処理
                hour = CInt(Mid(dv_Program.Item(0).Row.Item("START_TIME"), 1, 2))
                ' hour and hour2 come from the first two characters of the raw times, so
                ' START_TIME and END_TIME are expected as HH:mm. CInt throws on anything else.
                hour2 = CInt(Mid(dv_Program.Item(0).Row.Item("END_TIME"), 1, 2))
                '24時以上の時間を比較する（開始時間）
                If hour >= 24 Then
                    ' Listing times can run past midnight, e.g. "25:30"; the hour drops by 24 to
                    ' "01:30" and ":30" is kept, and the day is moved on after parsing below.
                    Start_Time = Strings.Right("0" & hour - 24, 2) & Mid(Start_Time, 3, 3)
                End If
                '24時以上の時間を比較する（終了時間）
                If hour2 >= 24 Then
                    ' The end time is normalized the same way, so "26:15" becomes "02:15". Because
                    ' & binds looser than -, hour2 - 24 is computed first; Right then keeps two
                    ' digits, so "0" & 2 gives "02" and "0" & 10 gives "10".
                    End_Time = Strings.Right("0" & hour2 - 24, 2) & Mid(End_Time, 3, 3)
                End If

                ' Both times are parsed against the listing's own date. The day shift for a start
                ' past midnight is applied after parsing, so CDate never sees an hour of 24 or
                ' more.
                Date_Start = CDate(Date_Y & "/" & Date_M & "/" & Date_D & " " & Start_Time)
                Date_End = CDate(Date_Y & "/" & Date_M & "/" & Date_D & " " & End_Time)
                ' Year, month and date are rebuilt from the shifted start, including roll-over:
                ' 25:30 on a month's last day becomes 01:30 on the first of the next month.
                If hour >= 24 Then
                    Date_Start = Date_Start.AddDays(1)
                    Date_Y = Format(Date_Start, "yyyy")
                    Date_M = Format(Date_Start, "MM")
                    Date_D = Format(Date_Start, "dd")
                End If

                'メニュー設定により時間のマイナス処理等
                If cls.StartTime1minus Then
                    ' Moving the start back one minute can cross midnight, for example 00:00
                    ' becomes 23:59 of the previous day. That is why the date parts and Start_Time
                    ' are all reformatted.
                    Date_Start = Date_Start.AddMinutes(-1)
                    Date_Y = Format(Date_Start, "yyyy")
                    Date_M = Format(Date_Start, "MM")
                    Date_D = Format(Date_Start, "dd")
                    Start_Time = Format(Date_Start, "HH:mm")
                End If
                ' The end adjustments change only Date_End and set bl_time_change. With none of
                ' them on, End_Time keeps the normalized listing text.
                If cls.EndTime1minus Then
                    Date_End = Date_End.AddMinutes(-1)
                    bl_time_change = True
                End If
                If cls.EndTime1plus Then
                    Date_End = Date_End.AddMinutes(1)
                    bl_time_change = True
                End If
                ' The extension applies only when cls.Extend is on and the row's ENCHO_FLAG text
                ' is exactly "True". Extend_Time minutes are then added, so 30 turns an end of
                ' 23:45 into 00:15.
                If cls.Extend And dv_Program.Item(0).Row.Item("ENCHO_FLAG") = "True" Then
                    Date_End = Date_End.AddMinutes(cls.Extend_Time)
                    bl_time_change = True
                End If

                If bl_time_change Then
                    ' Only the clock part is sent. An end pushed past midnight therefore appears
                    ' as an early time, while year, month and date stay those of the start.
                    End_Time = Format(Date_End, "HH:mm")
                End If

                'リスナーでかえす文字列を作成する
                reqMsg = "HTTP/1.0 200 OK" & vbCrLf
                ' reqMsg is a complete reply: status and fixed header lines, a blank line, then a
                ' header-like block (content type, version, station, date, times, title), another
                ' blank line, then the subtitle and detail text.
                reqMsg += "Date: Mon, 29 Sep 2008 13:30:01 GMT" & vbCrLf
                reqMsg += "Server: Apache" & vbCrLf
                reqMsg += "X-Powered-By: PHP/4.4.1" & vbCrLf
                reqMsg += "Content-Type: application/x-tv-program-info" & vbCrLf
                reqMsg += "X-Cache:MISS from accel.ontvjapan.com" & vbCrLf
                reqMsg += "Proxy-Connection: close" & vbCrLf
                reqMsg += "Connection: close" & vbCrLf
                reqMsg += vbCrLf
                reqMsg += "Content-type: application/x-tv-program-info; charset=shift_jis" & vbCrLf
                reqMsg += "version: 1" & vbCrLf
                reqMsg += "station: " & dv_UserChannel.Item(0).Row.Item("CHANNEL_NAME") & vbCrLf
                reqMsg += "year: " & Date_Y & vbCrLf
                reqMsg += "month: " & Date_M & vbCrLf
                reqMsg += "date: " & Date_D & vbCrLf
                reqMsg += "start: " & Start_Time & vbCrLf
                reqMsg += "end: " & End_Time & vbCrLf
                reqMsg += "program-title: " & dv_Program.Item(0).Row.Item("TITLE") & vbCrLf
                reqMsg += vbCrLf
                reqMsg += dv_Program.Item(0).Row.Item("SUB_TITLE") & vbCrLf
                reqMsg += dv_Program.Item(0).Row.Item("DETAIL") & vbCrLf

                ' The listener runs on a background thread so the form stays responsive while
                ' AcceptTcpClient blocks. IsBackground lets the process exit without waiting for
                ' that thread.
                Iepg_Thread = New Threading.Thread(New Threading.ThreadStart(AddressOf Listen_RD))
                Iepg_Thread.IsBackground = True
                Iepg_Thread.Start()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(FormWait_Load)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Write_Error("FormWait_Load", ex.Message)
        End Try
    End Sub

    Public Sub Listen_RD()
        Dim listenAddress As IPAddress '利用するIPアドレス
        Dim listener As TcpListener = Nothing
        Dim client As TcpClient = Nothing
        Dim netStream As NetworkStream
        Dim ms As MemoryStream

        Dim data As Byte() '受信データ
        Dim resMsg As String '受信テキスト
        Dim readSize As Integer '受信したデータサイズ

        Try
            '受信用ポート番号
            Dim listenPort As Integer = cls.Response_Port

            'ホスト名からIPアドレスを取得
            listenAddress = Array.Find(System.Net.Dns.GetHostEntry(Dns.GetHostName()).AddressList, Function(a As IPAddress) a.AddressFamily = AddressFamily.InterNetwork)

            ' TcpListener オブジェクトの生成と接続待ち
            listener = New TcpListener(listenAddress, listenPort)
            ' listenAddress is this machine's first IPv4 address. If there is none, Array.Find
            ' returns Nothing and the TcpListener constructor throws into the Catch.
            listener.Start()
            ' The URL is opened only after Start, so the port is already bound before anything
            ' connects. Invoke blocks until SetListenerStart finishes on the UI thread.
            Me.Invoke(dlg_ListenerStart)

            ' Only one client is accepted, and this call blocks until it connects.
            client = listener.AcceptTcpClient
            ' NetworkStream オブジェクトの生成
            netStream = client.GetStream

            '受信
            ms = New MemoryStream

            ' New Byte(256) gives 257 bytes. The first Read blocks until data arrives, and later
            ' reads continue only while DataAvailable reports buffered bytes, so the text examined
            ' is whatever had arrived by then.
            data = New Byte(256) {}
            Do
                readSize = netStream.Read(data, 0, data.Length)

                If readSize = 0 Then
                    ' If the peer closes without sending, the connection is closed and the form closes.
                    Exit Do
                End If

                ms.Write(data, 0, readSize)
            Loop While netStream.DataAvailable

            resMsg = enc_jis.GetString(ms.ToArray())

            ms.Close()

            'レスポンスをかえす
            If InStr(resMsg, "GET / HTTP") > 0 Then
                ' A request without "GET / HTTP" gets no reply. The connection is closed either
                ' way.
                Dim reMark As Byte() = enc_jis.GetBytes(reqMsg)
                netStream.Write(reMark, 0, reMark.Length)
            End If

            client.Close()
            listener.Stop()

            ' Closing goes through Invoke because the form belongs to the UI thread. On an
            ' exception, the Catch below closes the client and listener but leaves the form open.
            Me.Invoke(dlg_Close)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(Listen_RD)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Write_Error("Listen_RD", ex.Message)
            If client IsNot Nothing Then client.Close()
            If listener IsNot Nothing Then listener.Stop()
        End Try

    End Sub
    ''' <summary>
    ''' Returns the parent of Path's directory by calling GetDirectoryName twice: C:\a\b\c gives
    ''' C:\a\b, then C:\a. On an exception it reports the error and returns an empty string.
    ''' </summary>
    Public Shared Function Get_UpDir_Path(ByVal Path As String) As String
        Dim ret As String = ""
        Dim path2 As String

        Try
            path2 = ""
            path2 = System.IO.Path.GetDirectoryName(Path)
            ret = System.IO.Path.GetDirectoryName(path2)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(Get_UpDir_Path)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Write_Error("Get_UpDir_Path", ex.Message)
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Each listing line is prefixed with the file's name and split on commas, so field n of the
    ''' line lands in column n+1, after FILE_NAME. Returns Nothing if the file is absent or reading
    ''' fails.
    ''' </summary>
    Public Function Read_dv_Program(ByVal Path_Data_Epg As String) As DataView
        Dim tbl As DataTable = New DataTable
        Dim dv As DataView = Nothing
        Try
            'テーブル定義
            tbl.Columns.Add(New DataColumn("FILE_NAME", GetType(String)))
            tbl.Columns.Add(New DataColumn("ID", GetType(String)))
            tbl.Columns.Add(New DataColumn("CHANNEL_FILENAME", GetType(String)))
            tbl.Columns.Add(New DataColumn("CHANNEL_CODE", GetType(String)))
            tbl.Columns.Add(New DataColumn("DATA_DATE_Y", GetType(String)))
            tbl.Columns.Add(New DataColumn("DATA_DATE_M", GetType(String)))
            tbl.Columns.Add(New DataColumn("DATA_DATE_D", GetType(String)))
            tbl.Columns.Add(New DataColumn("START_TIME", GetType(String)))
            tbl.Columns.Add(New DataColumn("END_TIME", GetType(String)))
            tbl.Columns.Add(New DataColumn("TITLE", GetType(String)))
            tbl.Columns.Add(New DataColumn("SUB_TITLE", GetType(String)))
            tbl.Columns.Add(New DataColumn("DETAIL", GetType(String)))
            tbl.Columns.Add(New DataColumn("GENRE", GetType(String)))
            tbl.Columns.Add(New DataColumn("GENRE_SUB", GetType(String)))
            tbl.Columns.Add(New DataColumn("ENCHO_FLAG", GetType(String)))
            tbl.Columns.Add(New DataColumn("ICON_NEWENDREP", GetType(String)))
            tbl.Columns.Add(New DataColumn("ICON_OTHER", GetType(String)))
            tbl.Columns.Add(New DataColumn("URL", GetType(String)))
            tbl.Columns.Add(New DataColumn("IEPG_URL", GetType(String)))
            tbl.Columns.Add(New DataColumn("G_CODE", GetType(String)))
            tbl.Columns.Add(New DataColumn("MEMO", GetType(String)))

            If File.Exists(Path_Data_Epg) Then
                '取得したHTMLファイル読込
                Using fs As FileStream = New FileStream(Path_Data_Epg, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Read)
                    Using sd As StreamReader = New StreamReader(fs, enc_jis)
                        Do Until (sd.EndOfStream = True)
                            Dim ary() As String
                            Dim row As DataRow
                            ' A line with more fields than the table has columns makes the
                            ' ItemArray assignment throw. A line with fewer fields leaves the
                            ' remaining columns DBNull.
                            ary = (Path.GetFileName(Path_Data_Epg) & "," & sd.ReadLine).Split(",")
                            row = tbl.NewRow
                            row.ItemArray = ary
                            tbl.Rows.Add(row)
                        Loop
                    End Using
                End Using
                dv = New DataView(tbl)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(Read_dv_Program)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Write_Error("Read_dv_Program", ex.Message)
        End Try

        Return dv
    End Function
    ''' <summary>
    ''' Reads user_channel.dat the same way but without the file-name prefix, so the first field
    ''' goes to the Integer column SORT. Text that does not convert makes the row assignment throw,
    ''' which is reported, and Nothing is returned.
    ''' </summary>
    Public Function Read_dv_UserChannel(ByVal Path_User_Channel As String) As DataView
        Dim tbl As DataTable = New DataTable
        Dim dv As DataView = Nothing
        Try
            'テーブル定義
            tbl.Columns.Add(New DataColumn("SORT", GetType(Integer)))
            tbl.Columns.Add(New DataColumn("AREA_FILENAME", GetType(String)))
            tbl.Columns.Add(New DataColumn("AREA_CODE", GetType(String)))
            tbl.Columns.Add(New DataColumn("CHANNEL_FILENAME", GetType(String)))
            tbl.Columns.Add(New DataColumn("CHANNEL_CODE", GetType(String)))
            tbl.Columns.Add(New DataColumn("CHANNEL_NUM", GetType(String)))
            tbl.Columns.Add(New DataColumn("CHANNEL_NAME", GetType(String)))
            tbl.Columns.Add(New DataColumn("REMOCON_CODE", GetType(String)))
            tbl.Columns.Add(New DataColumn("URL", GetType(String)))

            '取得したHTMLファイル読込
            Using fs As FileStream = New FileStream(Path_User_Channel, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Read)
                Using sd As StreamReader = New StreamReader(fs, enc_jis)
                    Do Until (sd.EndOfStream = True)
                        Dim ary() As String
                        Dim row As DataRow
                        ary = sd.ReadLine.Split(",")
                        row = tbl.NewRow
                        row.ItemArray = ary
                        tbl.Rows.Add(row)
                    Loop
                End Using
            End Using
            ' The view is returned unfiltered; FormWait_Load narrows it by CHANNEL_CODE.
            dv = New DataView(tbl)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(Read_dv_UserChannel)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Write_Error("Read_dv_UserChannel", ex.Message)
        End Try

        Return dv
    End Function
End Class
