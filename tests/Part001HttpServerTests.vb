Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' 001's mobile pages: EpgNavi.exe with chk_HttpServer on serves them at txt_HttpIP:txt_HttpPort
''' (here 127.0.0.1 and a free port) while its window runs.
''' </summary>
Public Class Part001HttpServerTests
    Implements IClassFixture(Of Part001HttpServerTests.Server)

    ''' <summary>The broadcast day that the window's first tab shows, and the next one.</summary>
    Shared ReadOnly Day As Date = If(Now.Hour < 5, Today.AddDays(-1), Today)
    ''' <summary>
    ''' The second guide file is dated Day1, so the pages can show a day other than the window's.
    ''' </summary>
    Shared ReadOnly Day1 As Date = Day.AddDays(1)

    ''' <summary>An install with two channels, two days of guide and two reservations, running.</summary>
    Public Class Server
        Implements IDisposable
        ''' <summary>
        ''' Each Server makes its own install, so the extra Server in the window test does not share
        ''' files with the fixture.
        ''' </summary>
        Public Root As String = Harness.NewInstall()
        Public Port As Integer
        Public Log As List(Of String)
        ''' <summary>
        ''' The file's existence is the signal the Serve script polls for before it searches and
        ''' closes the window.
        ''' </summary>
        Private ReadOnly Done As String = Path.Combine(Root, "done")
        ''' <summary>
        ''' Holds the program's log, read by Dispose once the program exits.
        ''' </summary>
        Private ReadOnly Running As Task(Of List(Of String))

        Public Sub New()
            ' Binding port 0 lets the system pick a free port; the probe is stopped so the program
            ' can bind that port.
            Dim probe As New TcpListener(IPAddress.Loopback, 0)
            probe.Start()
            Port = CType(probe.LocalEndpoint, IPEndPoint).Port
            probe.Stop()
            ' The password abcde and a timeout of 5 are what the login tests use;
            ' Login_WrongPasswordAndExpiredSessionGetTheirMessages waits 6 seconds to pass that
            ' timeout.
            File.WriteAllText(Path.Combine(Root, "config.xml"), "<?xml version=""1.0""?><ClassConfig><chk_HttpServer>true</chk_HttpServer>" &
                "<txt_HttpIP>127.0.0.1</txt_HttpIP><txt_HttpPort>" & Port & "</txt_HttpPort><txt_HttpPassword>abcde</txt_HttpPassword>" &
                "<nud_HttpTimeout>5</nud_HttpTimeout></ClassConfig>")
            Harness.WriteData(Path.Combine(Root, "user_channel.dat"), "0,area_rdstyle.dat,13,channel_rdstyle.dat,NHK1,011,ＮＨＫ総合,1,",
                "1,area_rdstyle.dat,13,channel_rdstyle.dat,NHK2,021,ＮＨＫ教育,2,")
            ' On Day, NHK1 has programmes 8 and 9 and NHK2 has 5; the epg page shows one channel's
            ' programmes.
            Harness.WriteData(Path.Combine(Root, "data", "epg", Format(Day, "yyMMdd") & "_test.dat"),
                "8,channel_rdstyle.dat,NHK1," & Format(Day, "yyyy,MM,dd") & ",19:00,19:30,七時のニュース,,今日の出来事,報道,,,,,,,,",
                "9,channel_rdstyle.dat,NHK1," & Format(Day, "yyyy,MM,dd") & ",20:00,20:45,ドラマ八時,,刑事もの,ドラマ,,,,,,,,",
                "5,channel_rdstyle.dat,NHK2," & Format(Day, "yyyy,MM,dd") & ",19:00,19:25,教育番組,,学ぶ,教育,,,,,,,,")
            ' Programme 1 on Day1 also contains ニュース, so a hit on it would show the window
            ' searched the wrong day.
            Harness.WriteData(Path.Combine(Root, "data", "epg", Format(Day1, "yyMMdd") & "_test.dat"),
                "1,channel_rdstyle.dat,NHK1," & Format(Day1, "yyyy,MM,dd") & ",19:00,19:30,明日のニュース,,明日の出来事,報道,,,,,,,,")
            ' 101 is a dated reservation; 102 is weekly with 月水 and no date.
            Harness.WriteData(Path.Combine(Root, "data", "rec", "Get_RD.dat"),
                "101,NHK1," & Format(Day, "yyyy,MM,dd") & ",,,,,20:00,20:45,ドラマ八時,,,FF8000,R1,,,True,",
                "102,NHK2,,,,,,,月水,19:00,19:25,教育番組,,,FF8000,R1,,,True,")
            ' Serve reads HTTP_DONE to find the file named by Done.
            Environment.SetEnvironmentVariable("HTTP_DONE", Done)
            ' The program runs in a task so the constructor can go on to wait for its server.
            Running = Task.Run(Function() Harness.Run(Path.Combine(Root, "EpgNavi.exe"), "Part001HttpServerTests.Serve"))
            ' Retries up to 600 × 100 ms; a SocketException means nothing is listening yet, and if
            ' the program has already exited its log is thrown instead.
            For i = 1 To 600
                Try
                    Request("GET", "/")
                    Exit For
                Catch ex As SocketException
                    If Running.IsCompleted Then Throw New Exception(String.Join(vbLf, Running.Result))
                    Threading.Thread.Sleep(100)
                End Try
            Next
        End Sub

        ''' <summary>Sends a request as a browser does and returns the page after the headers.</summary>
        Public Function Request(method As String, url As String, Optional body As String = "", Optional bodyLater As Boolean = False) As String
            ' ReceiveTimeout makes a stuck read fail after 5 seconds; ReadToEnd reads until the
            ' server closes the connection.
            Using c As New TcpClient("127.0.0.1", Port) With {.ReceiveTimeout = 5000}, s = c.GetStream(), r As New StreamReader(s, Encoding.Default)
                ' Content-Length is the body's character count, which equals its byte count for
                ' the ASCII bodies used here.
                Dim req = Encoding.Default.GetBytes(method & " " & url & " HTTP/1.0" & vbCrLf & "Content-Length: " & body.Length & vbCrLf & vbCrLf & If(bodyLater, "", body))
                s.Write(req, 0, req.Length)
                If bodyLater Then
                    ' The body in a second packet, as a browser may send it.
                    Threading.Thread.Sleep(300)
                    s.Write(Encoding.Default.GetBytes(body), 0, body.Length)
                End If
                Dim page = r.ReadToEnd()
                ' The page starts after the first blank line; +4 skips its CRLF CRLF.
                Return page.Substring(page.IndexOf(vbCrLf & vbCrLf) + 4)
            End Using
        End Function

        ''' <summary>Logs in with the password and returns the session the menu's links carry.</summary>
        Public Function Login(password As String) As String
            Dim menu = Request("POST", "/menu.htm", "password=" & password)
            ' Takes the text between session= and the next quote in the menu's epg link; an empty
            ' string when there is no such link, as after a wrong password.
            Return RegularExpressions.Regex.Match(menu, "epg.htm\?session=([^']*)'").Groups(1).Value
        End Function

        ''' <summary>Lets the window search its guide and close (Serve), and keeps its log.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            ' The done file lets Serve's timer search and close the window; Result then waits for
            ' the program to exit and returns its log.
            File.WriteAllText(Done, "")
            Log = Running.Result
        End Sub
    End Class

    ''' <summary>
    ''' Script: the window stays open until the test is done; then the user searches its guide for
    ''' ニュース and the hits (file and ID) are logged before it closes.
    ''' </summary>
    Public Shared Sub Serve(f As Form)
        ' Only the guide starts the timer; other forms the program opens are left alone.
        If f.GetType().Name <> "FormMain" Then Return
        ' A Windows Forms timer ticks on the window's thread, so the search runs there while the
        ' server keeps answering.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               If Not File.Exists(Environment.GetEnvironmentVariable("HTTP_DONE")) Then Return
                               ' Stopped first so no later tick repeats the search.
                               t.Stop()
                               Ui.SetText(f, "cmb_SearchKeyWord", "ニュース")
                               Ui.Click(f, "btn_Search")
                               Ui.Log("HITS " & String.Join(" ", CType(Ui.Field(f, "ary_SearchHitID"), ArrayList).ToArray()))
                               f.Close()
                           End Sub
        t.Start()
    End Sub

    ''' <summary>
    ''' xUnit makes one Server for all tests of this class and disposes it after the last.
    ''' </summary>
    Private ReadOnly S As Server

    Public Sub New(server As Server)
        S = server
    End Sub

    <Fact>
    Public Sub Login_FormThenMenuWithTheSession()
        Assert.Contains("<input name='password' type='password' >", S.Request("GET", "/"))
        ' A 5-character password gives a session that ends in Base64 padding.
        Dim session = S.Login("abcde")
        Assert.EndsWith("=", session)
        Dim menu = S.Request("GET", "/menu.htm?session=" & session)
        ' Every menu link carries the same session.
        For Each page In {"epg", "reserved", "search", "get_epg"}
            Assert.Contains("<a href='" & page & ".htm?session=" & session & "'>", menu)
        Next
    End Sub

    <Fact>
    Public Sub Login_BrowsersConnectingTogetherEachGetTheirPage()
        ' Four connections are open before any request is sent; each gets its own page.
        For round = 1 To 5
            ' All four connections are made before any request is written, and this is repeated
            ' five times.
            Dim clients = Enumerable.Range(0, 4).Select(Function(i) New TcpClient("127.0.0.1", S.Port) With {.ReceiveTimeout = 5000}).ToList()
            Dim req = Encoding.Default.GetBytes("GET / HTTP/1.0" & vbCrLf & vbCrLf)
            clients.ForEach(Sub(c) c.GetStream().Write(req, 0, req.Length))
            For Each c In clients
                Using r As New StreamReader(c.GetStream(), Encoding.Default)
                    Assert.Contains("<input name='password' type='password' >", r.ReadToEnd())
                End Using
            Next
        Next
    End Sub

    <Fact>
    Public Sub Login_WrongPasswordAndExpiredSessionGetTheirMessages()
        Assert.Contains("パスワードが違います", S.Request("POST", "/menu.htm", "password=abcdf"))
        Assert.Contains("パスワードが違います", S.Request("POST", "/menu.htm", "password="))
        ' With bodyLater the password arrives 300 ms after the headers, and the login still
        ' succeeds.
        Assert.Contains("epg.htm?session=", S.Request("POST", "/menu.htm", "password=abcde", True))
        Dim session = S.Login("abcde")
        ' Six seconds is more than the 5 set in nud_HttpTimeout, so the session has expired.
        Threading.Thread.Sleep(6000)
        Assert.Contains("セッションがタイムアウトしました。", S.Request("GET", "/epg.htm?session=" & session))
    End Sub

    <Fact>
    Public Sub Epg_TheDaysProgrammesOfTheFirstChannelThenOfTheChosenOne()
        Dim session = S.Login("abcde")
        ' With a date and no channel the page shows the first channel, NHK1: programmes 8 and 9
        ' but not 5.
        Dim page = S.Request("GET", "/epg.htm?session=" & session & "&date=" & Format(Day, "yyMMdd"))
        Assert.Contains("<hr>19:00～19:30</br><a href='detail.htm?session=" & session & "&file=" & Format(Day, "yyMMdd") & "_test.dat&id=8'>七時のニュース</a>", page)
        Assert.Contains("ドラマ八時", page)
        Assert.DoesNotContain("教育番組", page)
        ' The channel sent in the POST body is selected in the list and its programme 5 shown.
        page = S.Request("POST", "/epg.htm?session=" & session, "date=" & Format(Day, "yyMMdd") & "&channel=NHK2")
        Assert.Contains("<option value='NHK2' selected>ＮＨＫ教育</option>", page)
        Assert.Contains("<hr>19:00～19:25</br><a href='detail.htm?session=" & session & "&file=" & Format(Day, "yyMMdd") & "_test.dat&id=5'>教育番組</a>", page)
        Assert.DoesNotContain("七時のニュース", page)
    End Sub

    <Fact>
    Public Sub Detail_OneProgramme()
        Dim session = S.Login("abcde")
        ' The detail page for programme 9 links back to the epg page of its day and channel.
        Dim page = S.Request("GET", "/detail.htm?session=" & session & "&file=" & Format(Day, "yyMMdd") & "_test.dat&id=9")
        Assert.Contains(Format(Day, "yyyy年MM月dd日(ddd)") & "</br>20:00～20:45</br>ＮＨＫ総合</br>ドラマ八時</br>刑事もの</br>", page)
        Assert.Contains("<a href='epg.htm?session=" & session & "&date=" & Format(Day, "yyMMdd") & "&channel=NHK1'>", page)
    End Sub

    <Fact>
    Public Sub Reserved_TheReservationsThenNone()
        Dim session = S.Login("abcde")
        Dim rec = Path.Combine(S.Root, "data", "rec", "Get_RD.dat")
        Dim page = S.Request("GET", "/reserved.htm?session=" & session)
        Assert.Contains("<hr>" & Format(Day, "yyyy年MM月dd日(ddd)") & "</br>20:00～20:45 ＮＨＫ総合</br>ドラマ八時</br>", page)
        Assert.Contains("<hr>毎月水曜日</br>19:00～19:25 ＮＨＫ教育</br>教育番組</br>", page)
        Dim saved = File.ReadAllBytes(rec)
        ' The reservation file is emptied and restored before the assertion, so the shared install
        ' keeps its reservations even if the assertion fails.
        File.WriteAllText(rec, "")
        page = S.Request("GET", "/reserved.htm?session=" & session)
        File.WriteAllBytes(rec, saved)
        Assert.Contains("【EpgNavi 予約一覧】</br>" & vbCrLf & "<hr>データがありませんでした。", page)
    End Sub

    <Fact>
    Public Sub GetEpg_StartsTheGuideFetch()
        Dim session = S.Login("abcde")
        Assert.Contains("取得開始しました。", S.Request("GET", "/get_epg.htm?session=" & session))
        ' The fetch is expected to write a guide file for Day named _rdstyle.dat; the test waits
        ' up to 300 × 100 ms for it.
        Dim fetched = Path.Combine(S.Root, "data", "epg", Format(Day, "yyMMdd") & "_rdstyle.dat")
        For i = 1 To 300
            If File.Exists(fetched) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.True(File.Exists(fetched))
    End Sub

    <Fact>
    Public Sub Window_TheGuideKeepsItsOwnDayWhileThePagesShowAnother()
        ' Its own Server, since the test must dispose it to read the window's log.
        Dim w As New Server()
        Dim session = w.Login("abcde")
        w.Request("GET", "/epg.htm?session=" & session & "&date=" & Format(Day1, "yyMMdd"))
        w.Request("GET", "/detail.htm?session=" & session & "&file=" & Format(Day1, "yyMMdd") & "_test.dat&id=1")
        w.Request("GET", "/reserved.htm?session=" & session)
        w.Dispose()
        ' Only programme 8 of Day's guide is a hit, not 明日のニュース of Day1, so showing Day1 in the
        ' pages did not change the window's day.
        Assert.Contains("HITS " & Format(Day, "yyMMdd") & "_test.dat8", w.Log)
    End Sub
End Class
