''' <summary>Test side: fresh copies of the built program, and runs of its parts as a user starts them.</summary>
Public Class Harness
    ''' <summary>The build's out folder (Tests.exe lies in out/tests).</summary>
    Public Shared ReadOnly Property OutDir As String
        Get
            Return Path.GetDirectoryName(Path.GetDirectoryName(New Uri(GetType(Harness).Assembly.CodeBase).LocalPath))
        End Get
    End Property

    Public Shared ReadOnly Enc As Encoding = Encoding.GetEncoding("Shift-JIS")

    ''' <summary>A copy of out/EpgNavi in a new temporary folder, so that each test starts clean.</summary>
    Public Shared Function NewInstall() As String
        Dim dest = Path.Combine(Path.GetTempPath(), "epgnavi-" & Guid.NewGuid().ToString("N").Substring(0, 8))
        CopyDir(Path.Combine(OutDir, "EpgNavi"), dest)
        Return dest
    End Function

    Private Shared Sub CopyDir(src As String, dest As String)
        Directory.CreateDirectory(dest)
        For Each f In Directory.GetFiles(src)
            File.Copy(f, Path.Combine(dest, Path.GetFileName(f)))
        Next
        For Each d In Directory.GetDirectories(src)
            CopyDir(d, Path.Combine(dest, Path.GetFileName(d)))
        Next
    End Sub

    ''' <summary>Writes lines in cp932, as the program's data files are.</summary>
    Public Shared Sub WriteData(file As String, ParamArray lines As String())
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.WriteAllText(file, String.Join(vbCrLf, lines) & vbCrLf, Enc)
    End Sub

    ''' <summary>
    ''' Starts EXE with ARGS through the driver; SCRIPT ("Class.Method", a Shared Sub(Form) of this
    ''' assembly) is handed each window. Returns the driver's log: "FORM ...", "MSG ...", "EXIT n".
    ''' Environment variables set by the test reach the program and its script.
    ''' </summary>
    Public Shared Function Run(exe As String, script As String, ParamArray args As String()) As List(Of String)
        Return RunWith(exe, script, "", args)
    End Function

    ''' <summary>As Run, with options for mono (e.g. --trace=M:Class:Method, whose calls show in the log).</summary>
    Public Shared Function RunWith(exe As String, script As String, monoOptions As String, ParamArray args As String()) As List(Of String)
        Dim psi As New ProcessStartInfo("mono", monoOptions & " --debug " & Quote(Path.Combine(OutDir, "tests", "Tests.exe")) & " drive " &
            Quote(exe) & " " & script & " " & String.Join(" ", args.Select(AddressOf Quote))) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim lines As New List(Of String), errors As New List(Of String)
        ' Read line by line and stop at the driver's end: a plug-in that the program started may
        ' still hold the output open.
        Using p = Process.Start(psi)
            AddHandler p.OutputDataReceived, Sub(s, e)
                                                 If e.Data IsNot Nothing Then SyncLock lines : lines.Add(e.Data) : End SyncLock
                                             End Sub
            AddHandler p.ErrorDataReceived, Sub(s, e)
                                                If e.Data IsNot Nothing Then SyncLock lines : errors.Add("ERR " & e.Data) : End SyncLock
                                            End Sub
            p.BeginOutputReadLine()
            p.BeginErrorReadLine()
            If Not p.WaitForExit(120000) Then
                p.Kill()
                Throw New TimeoutException(exe & " did not end: " & String.Join(vbLf, lines))
            End If
            For i = 1 To 30
                SyncLock lines
                    If lines.Any(Function(l) l.StartsWith("EXIT ") OrElse l.StartsWith("CRASH ")) Then Exit For
                End SyncLock
                Threading.Thread.Sleep(100)
            Next
            Threading.Thread.Sleep(100)
        End Using
        SyncLock lines
            Return lines.Concat(errors).ToList()
        End SyncLock
    End Function

    Private Shared Function Quote(s As String) As String
        Return """" & s.Replace("""", "\""") & """"
    End Function

    ''' <summary>
    ''' The recorder stand-in (out/stubs/RecorderStandIn.exe) on 127.0.0.1 at a free Port, seeded with
    ''' reservation lines "ID,STATE,TITLE,TUNER,CHANNEL,DATE,START,END[,DETAIL]"; Dispose stops it.
    ''' Lines("list") and Lines("keys") read its state (/standin/list, /standin/keys).
    ''' </summary>
    Public Class Recorder
        Implements IDisposable
        Public ReadOnly Port As Integer
        Private ReadOnly Proc As Process

        Public Sub New(ParamArray seed As String())
            Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            free.Start()
            Port = CType(free.LocalEndpoint, Net.IPEndPoint).Port
            free.Stop()
            Dim seedFile = Path.Combine(Path.GetTempPath(), "epgnavi-seed-" & Port & ".txt")
            WriteData(seedFile, seed)
            Proc = Process.Start(New ProcessStartInfo("mono", Quote(Path.Combine(OutDir, "stubs", "RecorderStandIn.exe")) & " 127.0.0.1 " & Port & " " & Quote(seedFile)) With {
                .UseShellExecute = False, .RedirectStandardOutput = True})
            Proc.BeginOutputReadLine()
            For i = 1 To 100
                Try
                    Lines("list")
                    Exit For
                Catch ex As Net.WebException
                    Threading.Thread.Sleep(100)
                End Try
            Next
        End Sub

        Public Function Lines(page As String) As String()
            Using w As New Net.WebClient With {.Encoding = Enc}
                Return w.DownloadString("http://127.0.0.1:" & Port & "/standin/" & page).Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Proc.Kill()
            Proc.WaitForExit()
        End Sub
    End Class
End Class
