' Runs a single-instance desktop tool that keeps its settings in an XML file beside the
' executable. Main reads the command-line arguments and loads or creates the settings into the
' shared cls object through Check_Config. Without both FILE= and ID= it shows only the settings
' form; with both, it shows the settings form only when defaults were just created, then runs the
' wait form. After the settings form closes with OK, cls is serialized back to the file.
' Exceptions are shown in a message box and appended to a Shift-JIS log by Write_Error.
Imports System.IO
Imports System.Threading
Imports System.Xml.Serialization
Imports System.Net
Imports System.Text

Class ClassMain
    ''' <summary>
    ''' Process-wide settings: Check_Config replaces it with the deserialized file contents, and
    ''' Main serializes it back after an OK close.
    ''' </summary>
    Public Shared cls As New ClassXml
    Private Shared serializer As XmlSerializer
    ''' <summary>
    ''' Set at the start of Main, before Check_Config uses it: the executable's directory plus its
    ''' name with the extension changed to .config.
    ''' </summary>
    Private Shared FileName As String = ""
    Private Shared Request_URL As String = ""
    Private Shared hostIP As String = ""
    Private Shared webreq As HttpWebRequest
    Private Shared _mutex As Mutex
    Private Shared enc_jis As Encoding = Encoding.GetEncoding("Shift-JIS")
    Private Shared waitForm As New FormWait
    ''' <summary>
    ''' Filled from FILE= and ID= arguments; if either stays empty, Main runs in settings-only mode.
    ''' </summary>
    Public Shared cmd_FileName As String = ""
    Public Shared cmd_ID As String = ""

    Public Shared Sub Main()
        Dim flg_arg_config As Boolean
        Dim flg_FormShow As Boolean
        Dim mainForm As FormMain
        Try
            FileName = GetAssmblyDirecrtory() & "\" & System.IO.Path.GetFileNameWithoutExtension(System.Windows.Forms.Application.ExecutablePath) & ".config"
            flg_FormShow = False
            flg_arg_config = False

            Application.EnableVisualStyles()
            System.Windows.Forms.Cursor.Current = Cursors.Default

            '多重起動を防止する
            Dim createdNew As Boolean
            ' Requests ownership of a named system mutex; createdNew is False when another process
            ' already holds that name, so this instance exits.
            _mutex = New System.Threading.Mutex(True, "RESERVE_RD", createdNew)

            '多重起動の場合は終了
            If Not createdNew Then
                MessageBox.Show("多重起動はできません。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            mainForm = New FormMain()
            ' Matching is by substring, so FILE=a.ts sets cmd_FileName to a.ts, and any argument
            ' containing config sets the flag; Replace strips every occurrence of the prefix, not
            ' only a leading one.
            For Each StrBuf As String In My.Application.CommandLineArgs
                If InStr(StrBuf, "config") > 0 Then
                    flg_arg_config = True
                End If
                If InStr(StrBuf, "FILE=") > 0 Then
                    cmd_FileName = StrBuf.Replace("FILE=", "")
                End If
                If InStr(StrBuf, "ID=") > 0 Then
                    cmd_ID = StrBuf.Replace("ID=", "")
                End If
            Next StrBuf

            ' Settings-only mode: the notice is skipped when a config argument was passed, and the
            ' program ends after the settings form without running the wait form.
            If cmd_FileName = "" Or cmd_ID = "" Then
                If Not flg_arg_config Then
                    MessageBox.Show("EpgNavi本体から連携されていないため、設定画面のみ表示します。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
                Check_Config(flg_FormShow)

                Application.Run(mainForm)
                If mainForm.DialogResult = DialogResult.OK Then
                    If File.Exists(FileName) Then
                        File.Delete(FileName)
                    End If
                    Dim xmlSer As New XmlSerializer(GetType(ClassXml))
                    Using fstream As New FileStream(FileName, FileMode.Create)
                        xmlSer.Serialize(fstream, cls)
                    End Using
                    MessageBox.Show("正常に保存されました", "保存完了", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
                Exit Sub
            End If

            '初期設定確認
            Check_Config(flg_FormShow)
            ' Check_Config sets the flag only when it had to write defaults, so a full launch
            ' shows settings first only when the file was missing or had been reset.
            If flg_FormShow Then
                Application.Run(mainForm)
                If mainForm.DialogResult = DialogResult.OK Then
                    If File.Exists(FileName) Then
                        File.Delete(FileName)
                    End If
                    Dim xmlSer As New XmlSerializer(GetType(ClassXml))
                    Using fstream As New FileStream(FileName, FileMode.Create)
                        xmlSer.Serialize(fstream, cls)
                    End Using
                    MessageBox.Show("正常に保存されました", "保存完了", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
            End If

            'EpgNavi本体からの実行
            Application.Run(waitForm)

            mainForm.Dispose()
            waitForm.Dispose()
        Catch ex As Exception
            ' Any exception is shown and logged; the form disposals above are then skipped.
            MessageBox.Show(ex.Message, "例外エラー発生(Main)", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
            Write_Error("Main", ex.Message)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' 設定ファイル書く
    ''' </summary>
    Private Shared Sub Check_Config(ByRef FormShow_Flag As Boolean)
        ' A missing file gets defaults, is written, and sets FormShow_Flag to True; an existing
        ' file is loaded into cls and the flag is left as the caller set it.
        Try
            If Not File.Exists(FileName) Then
                cls.RD_IP = "192.168.1.15"
                cls.RD_Port = 80
                cls.Response_Port = 10480
                cls.Host_Auto = True
                cls.Host_Select = False
                cls.Response_HostName = System.Net.Dns.GetHostName
                cls.StartTime1minus = False
                cls.EndTime1minus = False
                cls.EndTime1plus = False
                cls.Extend = False
                cls.Extend_Time = 60
                cls.Browser_Default = True
                cls.Browser_Select = False
                cls.Browser_Path = ""
                Dim xmlSer As New XmlSerializer(GetType(ClassXml))
                Using fstream As New FileStream(FileName, FileMode.Create)
                    xmlSer.Serialize(fstream, cls)
                End Using
                xmlSer = Nothing
                MessageBox.Show("最初に設定を行ってください。", "設定が見つかりませんでした", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                FormShow_Flag = True
            Else
                Try
                    Using fstream As New FileStream(FileName, FileMode.OpenOrCreate, FileAccess.ReadWrite)
                        serializer = New XmlSerializer(GetType(ClassXml))
                        cls = CType(serializer.Deserialize(fstream), ClassXml)
                    End Using
                Catch ex As Exception
                    ' A file that fails to deserialize is deleted, and the recursive call then
                    ' takes the missing-file branch, so cls ends up with defaults and the flag
                    ' becomes True; if the delete throws, the outer handler reports it.
                    File.Delete(FileName)
                    MessageBox.Show("データに不整合が見つかったため初期化しました。", "データエラー", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Check_Config(FormShow_Flag)
                End Try
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(Check_Config)", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
            Write_Error("Check_Config", ex.Message)
        End Try
    End Sub

    ''' <param name="HostUrl">URL文字列</param>
    ''' <param name="PingTimeOut">PING応答タイムアウト時間</param>
    ''' <returns>ネットが使えるかどうか</returns>
    Private Shared Function Net_Check(ByVal HostUrl As String, ByVal PingTimeOut As Integer) As Boolean
        ' Treats the host as reachable when the status is 200 or 401; a 401 arrives as a
        ' ProtocolError WebException whose Response is checked the same way, while other failures
        ' leave False.
        Dim ret As Boolean
        ret = False
        Dim webreq As System.Net.HttpWebRequest = DirectCast(System.Net.WebRequest.Create(HostUrl), System.Net.HttpWebRequest)
        Dim result As System.Net.HttpWebResponse = Nothing
        Try
            result = DirectCast(webreq.GetResponse(), System.Net.HttpWebResponse)
            webreq.Abort()
            If result.StatusCode = HttpStatusCode.OK Or result.StatusCode = HttpStatusCode.Unauthorized Then
                ret = True
            End If
            Dim resStream As System.IO.Stream = result.GetResponseStream()
            resStream.Close()
        Catch ex As System.Net.WebException
            If ex.Status = System.Net.WebExceptionStatus.ProtocolError Then
                Dim errRes As System.Net.HttpWebResponse = DirectCast(ex.Response, System.Net.HttpWebResponse)
                If errRes.StatusCode = HttpStatusCode.OK Or errRes.StatusCode = HttpStatusCode.Unauthorized Then
                    ret = True
                End If
                errRes.Close()
            End If
        Finally
            If Not (result Is Nothing) Then
                result.Close()
                result = Nothing
            End If
            If Not (webreq Is Nothing) Then
                webreq = Nothing
            End If
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Assemblyのあるディレクトリを返す
    ''' </summary>
    ''' <returns>Assemblyのあるディレクトリ</returns>
    ''' <remarks>Assemblyのあるディレクトリを返す</remarks>
    Public Shared Function GetAssmblyDirecrtory() As String
        Dim strAssemblyDirectory As String
        strAssemblyDirectory = My.Application.Info.DirectoryPath.ToString
        Return strAssemblyDirectory
    End Function

    ''' <summary>
    ''' エラーログに書く
    ''' </summary>
    Public Shared Sub Write_Error(ByVal Place As String, ByVal Mes As String)
        ' Log path beside the executable; this local FileName hides the shared settings path.
        Dim FileName As String = GetAssmblyDirecrtory() & "\ErrorLog.txt"
        Dim Buff As String = ""
        Try
            ' One line per entry of time, place, message; commas in the message become full-width
            ' commas and CRLF a full-width space, so the message adds no separators or line
            ' breaks.
            Buff = Now & "," & Place & "," & Mes.Replace(",", "，").Replace(vbCrLf, "　")
            ' Opens in append mode; any write failure is swallowed, so logging never throws to the
            ' caller.
            Using writer As New StreamWriter(FileName, True, enc_jis)
                writer.WriteLine(Buff)
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' 指定されたホスト名のIPアドレスを返す
    ''' </summary>
    Public Shared Function Get_IPAddress(ByRef HostName As String) As Boolean
        ' HostName is ByRef and on success holds an address: either the input unchanged when it is
        ' already dotted digits, or the first DNS result. False is returned for blank input, an
        ' empty address list or a logged lookup exception.
        Dim Succsess As Boolean = False
        Try
            If HostName.Trim = "" Then
                Return Succsess
            End If
            Dim pattern_IP As New Text.RegularExpressions.Regex("/[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}/|^[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}$")
            If pattern_IP.IsMatch(HostName) Then
                Succsess = True
                Return Succsess
            End If
            Dim host As System.Net.IPHostEntry = _
                System.Net.Dns.GetHostEntry(HostName)
            For Each address As System.Net.IPAddress In host.AddressList
                ' The first listed entry is taken whatever its address family.
                HostName = address.ToString
                Succsess = True
                Exit For
            Next address
        Catch ex As Exception
            Write_Error("Get_IPAddress", ex.Message)
        Finally
        End Try
        Return Succsess
    End Function

End Class
