' RecorderStandIn: stands in for the hard-disk recorder's web pages (a device that isn't here), so
' that the plug-ins can be run and tested. It is not the recorder: it serves the model 1 ("Ver2",
' root /reserve) pages as the plug-ins' code requests and parses them, in cp932 with CRLF lines,
' closing each connection after its reply, and keeps its reservations in memory. Its recorder pages
' ask for a login (Basic; any user and password are let in), as the plug-ins' probes expect.
'
' Start:  mono RecorderStandIn.exe IP PORT [SEED]     e.g. mono out/stubs/RecorderStandIn.exe 127.0.0.1 18080
' SEED is a cp932 text file, one reservation a line:  ID,STATE,TITLE,TUNER,CHANNEL,DATE,START,END[,DETAIL]
'   e.g. 101,ON,ニュース,R1,ＮＨＫ総合,2030/05/09,21:00,21:54
'   STATE ON or OFF (the form's bExec), TUNER R1, R2 or TS, CHANNEL a channel name as the recorder
'   shows it (see Channels), DATE yyyy/MM/dd (the weekday is added) or a weekly text 毎日曜日..毎土曜日,
'   START and END HH:mm, DETAIL with line breaks written as \r\n.
'
' Recorder pages: GET /, /reserve/b_rsv.htm, /reserve/N/reserve.htm (the list), /reserve/N/b_rsvinfo.htm?ID&n
' (selects the n-th; ?0&n a new one), /reserve/N/rsvinfo.htm (the selected one's form values),
' POST /reserve/N/entry.htm (changes the selected one or adds the new one), GET /reserve/N/delete.htm,
' /program/b_proginfo.htm?bExec=1 (model 2: selects a new one), /title/b_title.htm, /program/0/program.htm,
' /remote/remote.htm?key=XX (a remote-control key) and /@@@@@@HOST:PORT/ (the iEPG call-back: it connects
' to HOST:PORT, sends "GET / HTTP/1.0", reads the iEPG reply and reserves that programme).
' Pages of the stand-in's own, for tests: GET /standin/list (the reservations, in the seed format) and
' /standin/keys (the keys pressed so far, one a line).
Public Module StandIn
    Private ReadOnly Enc As Encoding = Encoding.GetEncoding(932)
    Private ReadOnly Lock As New Object
    Private ReadOnly Reservations As New List(Of Rsv)
    Private ReadOnly Keys As New List(Of String)
    ' What b_rsvinfo.htm chose: an existing reservation, or a new one (NewOne), or nothing.
    Private Selected As Rsv
    Private NewOne As Boolean

    Private ReadOnly Weeks As String() = {"毎日曜日", "毎月曜日", "毎火曜日", "毎水曜日", "毎木曜日", "毎金曜日", "毎土曜日"}
    Private ReadOnly WeekValues As String() = {"1", "2", "3", "4", "5", "6", "7"}
    Private ReadOnly Broadcasts As String() = {"地上デジタル", "BSデジタル"}
    Private ReadOnly BroadcastValues As String() = {"2", "4"}
    Private ReadOnly ChannelArrays As String() = {"uvd_ch", "bsd_ch"}
    Private ReadOnly AllChannelArrays As String() = {"uva_ch", "bsa_ch", "uvd_ch", "bsd_ch", "csd_ch", "l1_ch", "l2_ch", "l3_ch"}
    Private ReadOnly Channels As String()() = {New String() {"ＮＨＫ総合", "ＮＨＫ教育", "日本テレビ", "ＴＢＳ", "フジテレビ"}, New String() {"ＢＳ１", "ＢＳプレミアム"}}
    Private ReadOnly ChannelValues As String()() = {New String() {"011", "021", "041", "061", "081"}, New String() {"101", "103"}}
    Private ReadOnly Genres As String() = {"____ ジャンルなし", "____ アニメ／特撮全般", "____ スポーツ全般", "____ その他", "____ ﾄﾞｷｭﾒﾝﾀﾘｰ教養全般",
        "____ ドラマ全般", "____ バラエティ全般", "____ 映画全般", "____ 劇場公演全般", "____ 音楽全般", "____ 趣味教育全般"}

    Private Class Rsv
        Public Id, State, Title, Tuner, Channel, Day, Start, [End], Detail As String

        Public Overrides Function ToString() As String
            Return String.Join(",", Id, State, Title, Tuner, Channel, Day, Start, [End], Detail)
        End Function
    End Class

    Public Sub Main(args As String())
        If args.Length > 2 Then
            For Each line In File.ReadAllLines(args(2), Enc)
                If line.Trim = "" Then Continue For
                Dim f = (line & ",,,,,,,,").Split({","c}, 9)
                Reservations.Add(New Rsv With {.Id = f(0), .State = f(1), .Title = f(2), .Tuner = f(3), .Channel = f(4),
                    .Day = NormDate(f(5)), .Start = f(6), .End = f(7), .Detail = f(8).TrimEnd(","c)})
            Next
        End If
        Dim listener As New TcpListener(IPAddress.Parse(args(0)), CInt(args(1)))
        listener.Start()
        Console.WriteLine("RecorderStandIn on " & args(0) & ":" & args(1) & ", " & Reservations.Count & " reservations")
        Do
            Dim client = listener.AcceptTcpClient()
            Dim t As New Threading.Thread(Sub() Serve(client)) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub

    ''' <summary>Reads one request, answers it and closes the connection.</summary>
    Private Sub Serve(client As TcpClient)
        Try
            Using client
                Dim stream = client.GetStream()
                Dim head As New StringBuilder
                Do Until head.ToString().EndsWith(vbCrLf & vbCrLf)
                    Dim b = stream.ReadByte()
                    If b < 0 Then Return
                    head.Append(ChrW(b))
                Loop
                Dim lines = head.ToString().Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                Dim request = lines(0).Split(" "c)
                Dim length = 0
                For Each h In lines
                    If h.StartsWith("Content-Length:", StringComparison.OrdinalIgnoreCase) Then length = CInt(h.Substring(15).Trim)
                    If h.StartsWith("Expect:", StringComparison.OrdinalIgnoreCase) Then
                        stream.Write(Encoding.ASCII.GetBytes("HTTP/1.1 100 Continue" & vbCrLf & vbCrLf), 0, 25)
                    End If
                Next
                Dim body(length - 1) As Byte
                Dim got = 0
                Do While got < length
                    Dim n = stream.Read(body, got, length - got)
                    If n = 0 Then Exit Do
                    got += n
                Loop
                Console.WriteLine(lines(0))
                Dim status = "200 OK"
                Dim content As Byte()
                ' Like the recorder, its pages need a login (any user and password do): a request
                ' without one, such as the plug-ins' probe for the challenge, changes nothing.
                If lines.Any(Function(h) h.StartsWith("Authorization:", StringComparison.OrdinalIgnoreCase)) OrElse
                    request(1).StartsWith("/standin/") OrElse request(1).StartsWith("/@@@@@@") Then
                    content = Enc.GetBytes(Answer(request(1), Enc.GetString(body, 0, got), status))
                Else
                    status = "401 Unauthorized" & vbCrLf & "WWW-Authenticate: Basic realm=""RD"""
                    content = Enc.GetBytes(Page("401 Unauthorized"))
                End If
                Dim reply = Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & "Content-Type: text/html; charset=Shift_JIS" & vbCrLf &
                    "Content-Length: " & content.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                stream.Write(reply, 0, reply.Length)
                stream.Write(content, 0, content.Length)
            End Using
        Catch ex As Exception
            Console.WriteLine("error: " & ex.Message)
        End Try
    End Sub

    Private Function Answer(target As String, body As String, ByRef status As String) As String
        Dim q = target.IndexOf("?"c)
        Dim path = If(q < 0, target, target.Substring(0, q))
        Dim query = If(q < 0, "", target.Substring(q + 1))
        If path.StartsWith("/@@@@@@") Then Return CallBack(path.Substring(7).TrimEnd("/"c), status)
        Dim m = Regex.Match(path, "^/reserve/[0-9]+(/\w+\.htm)$")
        SyncLock Lock
            Select Case If(m.Success, m.Groups(1).Value, path)
                Case "/"
                    Return Page("RD")
                Case "/reserve/b_rsv.htm"
                    Return Frame("reserve.htm")
                Case "/reserve.htm"
                    Return ListPage()
                Case "/b_rsvinfo.htm"
                    Dim sel = (query & "&").Split("&"c)
                    Dim n = CInt(Val(sel(1)))
                    NewOne = (sel(0) = "0")
                    Selected = If(Not NewOne AndAlso n >= 1 AndAlso n <= Reservations.Count, Reservations(n - 1), Nothing)
                    Return Frame("rsvinfo.htm")
                Case "/program/b_proginfo.htm"
                    NewOne = True
                    Selected = Nothing
                    Return Frame("rsvinfo.htm")
                Case "/rsvinfo.htm"
                    Return InfoPage()
                Case "/entry.htm"
                    Return Entry(Form(body))
                Case "/delete.htm"
                    If Selected Is Nothing Then Return Message("予約が選択されていません")
                    Reservations.Remove(Selected)
                    Selected = Nothing
                    Return Page("")
                Case "/title/b_title.htm", "/program/0/program.htm"
                    Return Page("")
                Case "/remote/remote.htm"
                    Keys.Add(Form(query)("key"))
                    Return Page("")
                Case "/standin/list"
                    Return String.Concat(Reservations.Select(Function(r) r.ToString() & vbCrLf))
                Case "/standin/keys"
                    Return String.Concat(Keys.Select(Function(k) k & vbCrLf))
            End Select
        End SyncLock
        status = "404 Not Found"
        Return Page("Not Found")
    End Function

    Private Function Page(text As String) As String
        Return "<html><head><title>RD</title></head>" & vbCrLf & "<body>" & text & "</body></html>" & vbCrLf
    End Function

    ''' <summary>A frame page naming the page N/NAME; the plug-ins take N from it.</summary>
    Private Function Frame(name As String) As String
        Return "<html><head><title>RD</title></head>" & vbCrLf & "<frameset rows=""*"">" & vbCrLf &
            "<frame src=""/reserve/1/" & name & """>" & vbCrLf & "</frameset></html>" & vbCrLf
    End Function

    ''' <summary>A reply the plug-ins show as the recorder's message (a msg= line).</summary>
    Private Function Message(text As String) As String
        Return "<html><head><script type=""text/javascript"">" & vbCrLf & "msg=""" & text & """;" & vbCrLf & "</script></head><body></body></html>" & vbCrLf
    End Function

    ''' <summary>The reservation list: RsvCnt, and one line of c1..c8 a reservation after the body tag.</summary>
    Private Function ListPage() As String
        Dim sb As New StringBuilder
        sb.Append("<html><head><script type=""text/javascript"">" & vbCrLf & "var RsvCnt = " & Reservations.Count & ";" & vbCrLf & "</script></head>" & vbCrLf)
        sb.Append("<body>" & vbCrLf & "<script type=""text/javascript"">" & vbCrLf)
        For i = 0 To Reservations.Count - 1
            Dim r = Reservations(i)
            Dim c = {r.Id, r.State, r.Title, r.Tuner, r.Channel, r.Day, r.Start, r.End}
            For k = 0 To c.Length - 1
                sb.Append("c" & (k + 1) & "[" & i & "]=""" & c(k) & """;")
            Next
            sb.Append(vbCrLf)
        Next
        sb.Append("</script>" & vbCrLf & "</body></html>" & vbCrLf)
        Return sb.ToString()
    End Function

    ''' <summary>The selected (or a new) reservation's form: script variables and arrays whose *_current are valid indexes.</summary>
    Private Function InfoPage() As String
        Dim r = If(Selected, New Rsv With {.State = "ON", .Title = "", .Tuner = "R1", .Channel = "", .Day = NormDate(Format(Today, "yyyy/MM/dd")), .Start = "00:00", .End = "00:00", .Detail = ""})
        Dim band = 0, ch = -1
        For b = 0 To Channels.Length - 1
            If Array.IndexOf(Channels(b), r.Channel) >= 0 Then band = b : ch = Array.IndexOf(Channels(b), r.Channel)
        Next
        Dim weekly = Array.IndexOf(Weeks, r.Day)
        Dim dates As New List(Of String)
        If weekly < 0 Then dates.Add(r.Day)
        For i = 0 To 30
            dates.Add(NormDate(Format(Today.AddDays(i), "yyyy/MM/dd")))
        Next
        Dim weekday = If(weekly >= 0, weekly, Math.Max(0, "日月火水木金土".IndexOf(Mid(r.Day, 12, 1))))
        Dim sb As New StringBuilder
        sb.Append("<html><head><script type=""text/javascript"">" & vbCrLf)
        Dim vars As New List(Of String()) From {
            {New String() {"double_encode_flg", "1"}}, {New String() {"title_name_maxlength", "40"}},
            {New String() {"encoder", CStr(Array.IndexOf({"R1", "R2", "TS"}, r.Tuner) + 1)}},
            {New String() {"title_name", """" & r.Title & """"}}, {New String() {"title_detail", """" & r.Detail & """"}},
            {New String() {"rec_start_hour", Left(r.Start, 2)}}, {New String() {"rec_start_min", Mid(r.Start, 4, 2)}},
            {New String() {"rec_end_hour", Left(r.End, 2)}}, {New String() {"rec_end_min", Mid(r.End, 4, 2)}},
            {New String() {"bcmedia_current", CStr(band)}}, {New String() {"maiyoubi_flg", If(weekly >= 0, "1", "0")}},
            {New String() {"date_current", "0"}}, {New String() {"date1_current", CStr(weekday)}},
            {New String() {"folder_current", """指定なし"""}}}
        For Each a In AllChannelArrays
            vars.Add({a & "_current", CStr(If(a = ChannelArrays(band), Math.Max(ch, 0), 0))})
        Next
        For Each a In {"genre", "media", "vrate", "amode", "dvdr", "lvoice", "mutechapter", "magicchapter", "cmchapter", "edge", "auto_del", "rec_priority"}
            vars.Add({a & "_current", "0"})
        Next
        For Each v In vars
            sb.Append("var " & v(0) & " = " & v(1) & ";" & vbCrLf)
        Next
        Arrays(sb, "genre", Genres, Enumerable.Range(0, Genres.Length).Select(Function(i) CStr(i)).ToArray())
        Arrays(sb, "bcmedia", Broadcasts, BroadcastValues)
        For Each a In AllChannelArrays
            Dim b = Array.IndexOf(ChannelArrays, a)
            Arrays(sb, a, If(b < 0, New String() {}, Channels(b)), If(b < 0, New String() {}, ChannelValues(b)))
        Next
        Arrays(sb, "date", dates.ToArray(), dates.ToArray())
        Arrays(sb, "date1", Weeks, WeekValues)
        Arrays(sb, "media", {"HDD"}, {"0"})
        Arrays(sb, "vrate", {"SP4.4"}, {"44"})
        Arrays(sb, "amode", {"M1"}, {"1"})
        Arrays(sb, "hdd_folder", {"指定なし"}, {"0"})
        For Each a In {"dvdr", "lvoice", "mutechapter", "magicchapter", "cmchapter", "edge", "auto_del", "rec_priority"}
            Arrays(sb, a, {"しない"}, {"0"})
        Next
        sb.Append("</script></head>" & vbCrLf & "<body></body></html>" & vbCrLf)
        Return sb.ToString()
    End Function

    ''' <summary>The NAME_text and NAME_value arrays, one item a line.</summary>
    Private Sub Arrays(sb As StringBuilder, name As String, texts As String(), values As String())
        For Each a In {New With {.Name = name & "_text", .Items = texts}, New With {.Name = name & "_value", .Items = values}}
            sb.Append("var " & a.Name & " = new Array(" & vbCrLf)
            For i = 0 To a.Items.Length - 1
                sb.Append("""" & a.Items(i) & """" & If(i < a.Items.Length - 1, ",", "") & vbCrLf)
            Next
            sb.Append(");" & vbCrLf)
        Next
    End Sub

    ''' <summary>entry.htm: changes the selected reservation, or adds the new one, from the posted form.</summary>
    Private Function Entry(f As Dictionary(Of String, String)) As String
        If Selected Is Nothing And Not NewOne Then Return Message("予約が選択されていません")
        Dim r = If(Selected, New Rsv With {.Id = NextId(), .Tuner = "R1", .Channel = "", .Detail = ""})
        Dim value = Function(k As String, old As String) If(f.ContainsKey(k), f(k), old)
        r.State = If(value("bExec", "ON") = "ON", "ON", "OFF")
        r.Title = value("title_name", r.Title)
        r.Detail = value("detail", r.Detail).Replace(vbCrLf, "\r\n").Replace(vbLf, "\r\n")
        If f.ContainsKey("enc_type") Then r.Tuner = If(f("enc_type") = "2", "R2", If(f("enc_type") = "1", "R1", "TS"))
        Dim channel = value("channel_list", value("channel", ""))
        For b = 0 To Channels.Length - 1
            If Array.IndexOf(ChannelValues(b), channel) >= 0 Then channel = Channels(b)(Array.IndexOf(ChannelValues(b), channel))
        Next
        If channel <> "" Then r.Channel = channel
        r.Day = NormDate(If(value("maiyoubi_type", "") = "1", value("date1", r.Day), value("date", r.Day)))
        r.Start = Two(value("start_hour", Left(r.Start, 2))) & ":" & Two(value("start_minute", Mid(r.Start, 4, 2)))
        r.End = Two(value("end_hour", Left(r.End, 2))) & ":" & Two(value("end_minute", Mid(r.End, 4, 2)))
        If NewOne Then Reservations.Add(r)
        NewOne = False
        Selected = Nothing
        Return Page("")
    End Function

    ''' <summary>The iEPG call-back: fetches the programme from ADDRESS (host:port) and reserves it.</summary>
    Private Function CallBack(address As String, ByRef status As String) As String
        Try
            Dim text As String
            Using client As New TcpClient()
                client.Connect(address.Substring(0, address.LastIndexOf(":"c)), CInt(address.Substring(address.LastIndexOf(":"c) + 1)))
                Dim s = client.GetStream()
                Dim request = Encoding.ASCII.GetBytes("GET / HTTP/1.0" & vbCrLf & vbCrLf)
                s.Write(request, 0, request.Length)
                Using ms As New MemoryStream
                    s.CopyTo(ms)
                    text = Enc.GetString(ms.ToArray())
                End Using
            End Using
            Dim v As New Dictionary(Of String, String)
            Dim detail As New List(Of String)
            For Each line In text.Split({vbCrLf}, StringSplitOptions.None)
                Dim k = line.IndexOf(":"c)
                If v.ContainsKey("program-title") Then
                    If line <> "" Then detail.Add(line)
                ElseIf k > 0 AndAlso Not v.ContainsKey(line.Substring(0, k)) Then
                    v(line.Substring(0, k)) = line.Substring(k + 1).Trim
                End If
            Next
            Dim r As New Rsv With {.State = "ON", .Title = v("program-title"), .Tuner = "R1", .Channel = v("station"),
                .Day = NormDate(v("year") & "/" & Two(v("month")) & "/" & Two(v("date"))), .Start = v("start"), .End = v("end"),
                .Detail = String.Join("\r\n", detail)}
            SyncLock Lock
                r.Id = NextId()
                Reservations.Add(r)
            End SyncLock
            Return Page("予約しました")
        Catch ex As Exception
            status = "502 Bad Gateway"
            Return Page(ex.Message)
        End Try
    End Function

    Private Function NextId() As String
        Return CStr(Math.Max(100, If(Reservations.Count = 0, 0, Reservations.Max(Function(r) CInt(Val(r.Id))))) + 1)
    End Function

    ''' <summary>A weekly value or text gives the weekly text; yyyy/MM/dd... gives yyyy/MM/dd(曜).</summary>
    Private Function NormDate(s As String) As String
        If Array.IndexOf(WeekValues, s) >= 0 Then Return Weeks(Array.IndexOf(WeekValues, s))
        Dim d As Date
        If Len(s) >= 10 AndAlso Date.TryParseExact(Left(s, 10), "yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then
            Return Left(s, 10) & "(" & "日月火水木金土".Substring(d.DayOfWeek, 1) & ")"
        End If
        Return s
    End Function

    Private Function Two(s As String) As String
        Return Right("0" & s.Trim, 2)
    End Function

    ''' <summary>A form-urlencoded cp932 body or query as name/value pairs.</summary>
    Private Function Form(s As String) As Dictionary(Of String, String)
        Dim f As New Dictionary(Of String, String)
        For Each pair In s.Split("&"c)
            Dim k = pair.IndexOf("="c)
            If k > 0 Then f(pair.Substring(0, k)) = Web.HttpUtility.UrlDecode(pair.Substring(k + 1), Enc)
        Next
        Return f
    End Function
End Module
