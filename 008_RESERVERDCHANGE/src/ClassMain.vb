' Starts the tool and routes it down one of two paths depending on the command line. When any of
' FILE=, ID=, CHANNEL= or DATE= is missing, it only shows the settings form and, on OK, saves
' cls_Config as XML next to the executable. Otherwise it loads the settings stored with the
' reservation, takes three time-shift flags from the local settings, and reads the reservation
' file filtered to the given ID. It then reads the program-guide files filtered to the channel and
' hands both to FormMain. The cmd_* fields must be parsed before Read_dv_Program runs, because it
' uses cmd_Date as its file-name prefix.
Option Strict On

Imports System.Xml.Serialization
Imports System.IO
Imports System.Text

Friend Class ClassMain
    ''' <summary>
    ''' Deserialization replaces these objects rather than updating them, so a reference taken
    ''' before loading still points at the earlier instance.
    ''' </summary>
    Public Shared cls_Config As ClassConfig = New ClassConfig
    ''' <summary>
    ''' Main uses this only to copy StartTime1minus, EndTime1minus and EndTime1plus onto cls_Config.
    ''' </summary>
    Public Shared cls_LocalConfig As ClassConfig = New ClassConfig

    ''' <summary>
    ''' Shared by Main and Check_Config, which each assign a fresh XmlSerializer before use.
    ''' </summary>
    Private Shared serializer As XmlSerializer
    Private Shared _mutex As System.Threading.Mutex

    ''' <summary>
    ''' Set at the start of Main. Check_Config and the save step read it, so they must run after
    ''' Main has assigned it.
    ''' </summary>
    Private Shared FileName As String = ""
    Private Shared [File] As IO.File

    'Epg,User_Channel,Reserve_Rdのデータ(Graph作成時)
    Private Shared dv_Program As DataView = Nothing
    ''' <summary>
    ''' Holds every row of the reservation file until Main narrows it with a RowFilter on ID.
    ''' </summary>
    Private Shared dv_Reserved As DataView = Nothing
    Private Shared dv_UserChannel As DataView = Nothing

    ''' <summary>
    ''' Every reader below and Write_Error use this encoding, so the data files and the error log
    ''' are read and written as Shift-JIS.
    ''' </summary>
    Private Shared enc_jis As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift-JIS")

    ''' <summary>
    ''' Filled from the command line in Main. Read_dv_Program reads cmd_Date directly, so these must
    ''' be parsed before it is called.
    ''' </summary>
    Public Shared cmd_FileName As String = ""
    Public Shared cmd_ID As String = ""
    Public Shared cmd_Channel As String = ""
    Public Shared cmd_Date As String = ""

    Public Shared Sub Main()
        Try
            ' The settings path is the executable's folder plus its name with the extension
            ' swapped, e.g. App.exe gives App.config in the same folder.
            FileName = GetAssmblyDirecrtory() & "\" & System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".config"

            Dim FileName_Path As String = ""
            Dim Config_form_show As Boolean = False
            Dim args_config As Boolean = False

            Application.EnableVisualStyles()
            Cursor.Current = Cursors.Default

            Dim createNew As Boolean
            ' initiallyOwned is True, so createNew comes back False only when another process
            ' already holds this name. The mutex is kept in a shared field so it stays referenced
            ' while the program runs.
            _mutex = New System.Threading.Mutex(True, "RESERVE_RD_CHANGE", createNew)
            If createNew = False Then
                MessageBox.Show("多重起動はできません。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            Dim form_config As FormConfig = New FormConfig

            ' Each key is matched as a substring anywhere in the argument, and Replace removes
            ' that key text wherever it occurs, e.g. DATE=X leaves X. If a key repeats, the later
            ' argument wins.
            For Each s As String In My.Application.CommandLineArgs
                ' Any argument containing "config" counts; the flag only suppresses the
                ' information message below.
                If InStr(s, "config") > 0 Then
                    args_config = True
                End If

                If InStr(s, "FILE=") > 0 Then
                    cmd_FileName = s.Replace("FILE=", "")
                End If
                If InStr(s, "ID=") > 0 Then
                    cmd_ID = s.Replace("ID=", "")
                End If
                If InStr(s, "CHANNEL=") > 0 Then
                    cmd_Channel = s.Replace("CHANNEL=", "")
                End If
                If InStr(s, "DATE=") > 0 Then
                    cmd_Date = s.Replace("DATE=", "")
                End If
            Next
            ' All four values are required for the reservation path. If any is missing, the tool
            ' falls back to settings-only mode.
            If cmd_FileName = "" Or cmd_ID = "" Or cmd_Channel = "" Or cmd_Date = "" Then
                If args_config = False Then
                    MessageBox.Show("EpgNavi本体から連携されていないため、設定画面のみ表示します。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If

                ' Loads cls_Config from the settings file, or writes defaults first if none
                ' exists, so the form opens with values.
                Check_Config(Config_form_show)
                Application.Run(form_config)

                ' Settings are saved only when the form closes with OK. The old file is removed
                ' and whatever cls_Config holds at this point is written to a new file.
                If form_config.DialogResult = Windows.Forms.DialogResult.OK Then
                    If System.IO.File.Exists(FileName) = True Then
                        System.IO.File.Delete(FileName)
                    End If

                    Dim serializer As New Xml.Serialization.XmlSerializer(GetType(ClassConfig))
                    Using fs As New FileStream(FileName, IO.FileMode.Create)
                        serializer.Serialize(fs, cls_Config)
                    End Using
                    MessageBox.Show("正常に保存されました", "保存完了", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
                form_config.Dispose()

                ' Settings-only mode ends here without touching any reservation data.
                Exit Sub
            End If

            Dim Path_Data_Epg As String = ""
            Dim Path_Data_Rec As String = ""
            Dim Path_User_Channel As String = ""
            Dim Path_Config As String = ""

            ' Get_UpDir_Path goes two folder levels up from the executable's folder. For
            ' C:\A\plugin\tool that gives C:\A, so the guide data is read from C:\A\data\epg\.
            Path_Data_Epg = Get_UpDir_Path(GetAssmblyDirecrtory()) & "\data\epg\"
            Path_Data_Rec = Get_UpDir_Path(GetAssmblyDirecrtory()) & "\data\rec\" & cmd_FileName
            ' The ".dat" text is removed wherever it occurs, not only at the end. For example,
            ' FILE=abc.dat gives plugin\get_rec\abc.config.
            Path_Config = Get_UpDir_Path(GetAssmblyDirecrtory()) & "\plugin\get_rec\" & cmd_FileName.Replace(".dat", "") & ".config"

            ' With no settings stored for this reservation the program ends without a message.
            If System.IO.File.Exists(Path_Config) = False Then Exit Sub

            ' Settings stored with the reservation are loaded first. A read or XML error here goes
            ' to the outer Catch, which shows the message and ends Main.
            Using fs_rec As New FileStream(Path_Config, IO.FileMode.OpenOrCreate, IO.FileAccess.ReadWrite)
                serializer = New XmlSerializer(GetType(ClassConfig))
                cls_Config = DirectCast(serializer.Deserialize(fs_rec), ClassConfig)
            End Using
            Using fs_local As New FileStream(FileName, IO.FileMode.OpenOrCreate, IO.FileAccess.ReadWrite)
                serializer = New XmlSerializer(GetType(ClassConfig))
                cls_LocalConfig = DirectCast(serializer.Deserialize(fs_local), ClassConfig)
                ' Only the three time-shift flags come from the local settings. The connection
                ' fields and the remaining options keep the values stored with the reservation.
                cls_Config.EndTime1minus = cls_LocalConfig.EndTime1minus
                cls_Config.EndTime1plus = cls_LocalConfig.EndTime1plus
                cls_Config.StartTime1minus = cls_LocalConfig.StartTime1minus
            End Using

            Dim form_main As FormMain = New FormMain()

            If System.IO.File.Exists(Path_Data_Rec) = False Then
                MessageBox.Show("予約情報の取得に失敗しました", "取得エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                form_main.Dispose()
                Exit Sub
            End If

            dv_Reserved = Read_dv_Reserved(Path_Data_Rec)
            If dv_Reserved Is Nothing Then
                MessageBox.Show("予約情報の取得に失敗しました", "取得エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                form_main.Dispose()
                Exit Sub
            End If
            ' Single quotes are doubled so the ID stays one literal in the filter expression, e.g.
            ' a'b becomes ID = 'a''b'.
            dv_Reserved.RowFilter = "ID = '" & cmd_ID.Replace("'", "''") & "'"


            ' A count of zero means no line in the reservation file has this ID in its second
            ' field.
            If dv_Reserved.Count = 0 Then
                MessageBox.Show("予約情報の取得に失敗しました", "予約情報取得エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                form_main.Dispose()
                Exit Sub
            End If

            ' Read_dv_Program shows its own message and returns Nothing on failure, and in that
            ' case FormMain receives Nothing as its timetable.
            dv_Program = Read_dv_Program(Path_Data_Epg)
            If dv_Program IsNot Nothing Then
                dv_Program.RowFilter = "CHANNEL_CODE = '" & cmd_Channel.Replace("'", "''") & "'"
                ' All four sort columns are strings, so ordering is textual; "9" sorts after "10"
                ' unless the guide files write fixed-width values.
                dv_Program.Sort = "DATA_DATE_Y,DATA_DATE_M,DATA_DATE_D,START_TIME"
            End If

            ' Only the first matching row is used. A short CSV line leaves later columns as
            ' DBNull, and CStr then throws into the outer Catch.
            form_main.Reserve_Title = CStr(dv_Reserved(0).Row("TITLE"))
            form_main.Start_Time = CStr(dv_Reserved(0).Row("START_TIME"))
            ' ".dat" is stripped the same way as in Path_Config, so the form gets the same base
            ' name used for the settings file.
            form_main.cmd_FileName = cmd_FileName.Replace(".dat", "")
            form_main.Current_Channel = cmd_Channel
            form_main.Current_Date = cmd_Date

            form_main.dv_TimeTable = dv_Program

            ' Runs the main form's message loop. When it closes, Main returns and the process
            ' ends.
            Application.Run(form_main)
            form_main.Dispose()

        Catch ex As Exception
            ' Any unhandled failure in either path ends up here, shows its text, and lets Main
            ' return.
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub


    ''' <summary>
    ''' With no settings file, writes defaults to FileName, sets FormShow_Flag to True and returns.
    ''' Otherwise it deserializes the file into cls_Config. If that fails, the file is deleted and
    ''' Check_Config calls itself; the file is then missing, so the default branch writes fresh
    ''' values.
    ''' </summary>
    Public Shared Sub Check_Config(ByRef FormShow_Flag As Boolean)
        Try
            If IO.File.Exists(FileName) = False Then
                cls_Config.RD_IP = "192.168.1.15"
                cls_Config.RD_Port = 80
                cls_Config.RD_UserID = ""
                cls_Config.RD_Password = ""
                ' CInt("0") yields 0, the first model value.
                cls_Config.RD_Model = CInt("0")
                cls_Config.RD_Model_EXT = False

                cls_Config.Reserve_Save = False

                cls_Config.StartTime1minus = False
                cls_Config.EndTime1minus = False
                cls_Config.EndTime1plus = False
                cls_Config.Extend = False
                cls_Config.Extend_Time = 60

                Dim serializer As New Xml.Serialization.XmlSerializer(GetType(ClassConfig))
                ' FileMode.Create creates the file or truncates an existing one before
                ' serializing.
                Using fs As New FileStream(FileName, IO.FileMode.Create)
                    serializer.Serialize(fs, cls_Config)
                End Using
                serializer = Nothing
                FormShow_Flag = True
                Exit Sub
            Else
                Try
                    ' A malformed or empty file makes Deserialize throw, which is handled by the
                    ' inner Catch below rather than the outer one.
                    Using fs As New FileStream(FileName, IO.FileMode.OpenOrCreate, IO.FileAccess.ReadWrite)
                        serializer = New XmlSerializer(GetType(ClassConfig))
                        cls_Config = DirectCast(serializer.Deserialize(fs), ClassConfig)
                    End Using
                Catch ex As Exception
                    ' If Delete itself throws, the outer Catch shows the error and no defaults are
                    ' written.
                    File.Delete(FileName)
                    MessageBox.Show("データに不整合が見つかったため初期化しました。", "データエラー", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Check_Config(False)
                End Try
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            [File] = Nothing

        End Try
    End Sub


    ''' <summary>
    ''' Sends an HTTP request to HostUrl with PingTimeOut as the timeout in milliseconds. It returns
    ''' True when the host answers 200 or 401, since a 401 still shows that something answered.
    ''' Timeouts and connection failures raise WebException with a status other than ProtocolError,
    ''' so they return False. Errors thrown by Create, such as a malformed URL, happen before the
    ''' Try and reach the caller.
    ''' </summary>
    Public Shared Function Net_Check(ByVal HostUrl As String, ByVal PingTimeOut As Integer) As Boolean
        Dim On_Net As Boolean = False
        Dim [req] As Net.HttpWebRequest = DirectCast(Net.HttpWebRequest.Create(HostUrl), Net.HttpWebRequest)
        [req].Timeout = PingTimeOut
        Dim [res] As Net.HttpWebResponse = Nothing
        Try
            [res] = DirectCast([req].GetResponse(), Net.HttpWebResponse)
            [req].Abort()

            If [res].StatusCode = Net.HttpStatusCode.OK Or [res].StatusCode = Net.HttpStatusCode.Unauthorized Then
                On_Net = True
            End If

            ' ResponseStreamも閉じる
            [res].GetResponseStream().Close()
        Catch exp As Net.WebException
            ' HttpWebRequest throws for 4xx and 5xx replies, so a 401 arrives here, with the reply
            ' attached to the exception.
            If exp.Status = Net.WebExceptionStatus.ProtocolError Then
                Dim err_res As Net.HttpWebResponse = DirectCast(exp.Response, Net.HttpWebResponse)
                If err_res.StatusCode = Net.HttpStatusCode.OK Or err_res.StatusCode = Net.HttpStatusCode.Unauthorized Then
                    On_Net = True
                End If
                err_res.Close()
            End If
        Finally
            If [res] IsNot Nothing Then
                [res].Close()
                [res] = Nothing
            End If
            If [req] IsNot Nothing Then
                [req] = Nothing
            End If
        End Try

        Return On_Net
    End Function

    ''' <summary>
    ''' Sends one ICMP ping with the default timeout. It returns True only when the reply status is
    ''' Success. A failed reply or an exception is shown in a message box and gives False.
    ''' </summary>
    Public Shared Function Net_Check_(ByVal HostUrl As String) As Boolean
        Dim p As System.Net.NetworkInformation.Ping = Nothing
        Dim reply As System.Net.NetworkInformation.PingReply
        Dim Cnn_Err As Boolean = False

        Try
            p = New System.Net.NetworkInformation.Ping()
            reply = p.Send(HostUrl)
            If reply.Status = System.Net.NetworkInformation.IPStatus.Success Then
                Cnn_Err = True
            Else
                MessageBox.Show("Ping失敗(" & reply.Status.ToString() & ")", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If p IsNot Nothing Then
                p.Dispose()
            End If
        End Try
        Return Cnn_Err

    End Function

    ''' <summary>
    ''' A string matching the pattern is accepted unchanged. Any other name is resolved by DNS and
    ''' HostName is replaced with the first IPv4 address. A blank name, a lookup error or no IPv4
    ''' address returns False, and errors go to ErrorLog.txt.
    ''' </summary>
    Public Shared Function Get_IPAddress(ByRef HostName As String) As Boolean
        Dim Valid_IP As Boolean = False
        Try
            ' A blank or whitespace-only name leaves Valid_IP False without a DNS lookup.
            If HostName.Trim = "" Then Exit Try

            Dim regex As New System.Text.RegularExpressions.Regex("/[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}/|^[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}$")
            If regex.IsMatch(HostName) = True Then
                Valid_IP = True
                Exit Try
            End If

            ' Only the first IPv4 entry is taken. If the lookup returns only IPv6 addresses,
            ' HostName is left as given and the function returns False.
            Dim iphst = System.Net.Dns.GetHostEntry(HostName)
            Dim ipa As System.Net.IPAddress
            For Each ipa In iphst.AddressList
                If ipa.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork Then
                    HostName = ipa.ToString
                    Valid_IP = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            Write_Error("Get_IPAddress", ex.Message)
        End Try

        Return Valid_IP
    End Function

    ''' <summary>
    ''' FilePath is appended to the executable folder with no separator added, so callers pass it
    ''' with a leading backslash, e.g. \log.txt. With ExistsCheck the message is written only to a
    ''' file that already exists. With ExistsDelete the file is started fresh; with both set, an
    ''' existing file is deleted and then recreated. Any write error is swallowed.
    ''' </summary>
    Public Shared Sub WriteText(ByVal mes As String, ByVal FilePath As String, ByVal ExistsCheck As Boolean, ByVal ExistsDelete As Boolean)
        Dim FilePath_ As String = GetAssmblyDirecrtory() & FilePath

        If ExistsCheck = True Then
            If System.IO.File.Exists(FilePath_) = False Then
                Exit Sub
            End If
        End If

        If ExistsDelete = True Then
            If System.IO.File.Exists(FilePath_) = True Then
                System.IO.File.Delete(FilePath_)
            End If
        End If

        Try
            Using fs As New FileStream(FilePath_, IO.FileMode.OpenOrCreate, IO.FileAccess.ReadWrite)
                Dim enc_jis As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift-JIS")
                Using objFs As New StreamWriter(fs, enc_jis)
                    ' Seeking to the end makes each call append rather than overwrite.
                    objFs.BaseStream.Seek(0, SeekOrigin.End)

                    ' The user ID, password, address and port are masked by plain text replacement
                    ' wherever they appear. With port 80, for example, the text 1808 becomes
                    ' 1***Port***8.
                    If cls_Config.RD_UserID <> "" Then
                        mes = mes.Replace(cls_Config.RD_UserID, "***User_ID***")
                    End If

                    If cls_Config.RD_Password <> "" Then
                        mes = mes.Replace(cls_Config.RD_Password, "****User_Pass***")
                    End If

                    If cls_Config.RD_IP <> "" Then
                        mes = mes.Replace(cls_Config.RD_IP, "***.***IP***.***")
                    End If

                    If cls_Config.RD_Port.ToString() <> "" Then
                        mes = mes.Replace(cls_Config.RD_Port.ToString(), "***Port***")
                    End If

                    ' Adds a timestamp header line before the message. No newline is written after
                    ' the message, so entries run together unless mes ends with one.
                    mes = "■■■" & Now.ToString & "■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■" & vbCrLf & mes

                    objFs.Write(mes.ToString())
                End Using

            End Using
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Appends one line per call to ErrorLog.txt in the form time,place,message. Commas become
    ''' full-width commas and CRLF becomes a full-width space, so each entry stays on one line with
    ''' exactly three fields. Failures while writing are ignored.
    ''' </summary>
    Public Shared Sub Write_Error(ByVal Place As String, ByVal Mes As String)
        Dim ErrorFilePath As String = GetAssmblyDirecrtory() & "\ErrorLog.txt"
        Dim Output_Mes As String = ""

        Try
            Output_Mes = Now() & "," & Place & "," & Mes.Replace(",", "，").Replace(vbCrLf, "　")
            Using objWriter As New StreamWriter(ErrorFilePath, True, enc_jis)
                objWriter.WriteLine(Output_Mes)
            End Using
        Catch ex As Exception

        End Try
    End Sub

    Public Shared Function GetAssmblyDirecrtory() As String
        ' Returns the folder that holds the executable; every path in this class is built from it.
        Dim aDirectory As String = My.Application.Info.DirectoryPath.ToString
        Return aDirectory
    End Function


    ''' <summary>
    ''' Applies GetDirectoryName twice to get the grandparent folder, e.g. C:\A\B\C gives C:\A. On
    ''' an exception it shows a message and returns an empty result.
    ''' </summary>
    Public Shared Function Get_UpDir_Path(ByVal Path As String) As String
        Get_UpDir_Path = ""
        Try
            Dim temp_dir As String = ""

            temp_dir = IO.Path.GetDirectoryName(Path)
            Get_UpDir_Path = IO.Path.GetDirectoryName(temp_dir)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(Get_UpDir_Path)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Function

    ''' <summary>
    ''' Builds a 21-column table from every file in Path_Data_Epg whose name starts with cmd_Date
    ''' and ends in .dat. Each line is prefixed with its file name, which fills FILE_NAME, and the
    ''' remaining 20 columns come from the comma-split fields. Lines with more fields than columns
    ''' make ItemArray throw, which shows a message and returns Nothing. Lines with fewer fields
    ''' leave the later columns DBNull.
    ''' </summary>
    Public Shared Function Read_dv_Program(ByVal Path_Data_Epg As String) As DataView
        Dim dt As New DataTable
        Dim data As Array
        Dim tmp As String = ""

        Dim dRow As DataRow

        Read_dv_Program = Nothing
        Try
            dt.Columns.Add(New DataColumn("FILE_NAME", GetType(System.String)))
            dt.Columns.Add(New DataColumn("ID", GetType(System.String)))
            dt.Columns.Add(New DataColumn("CHANNEL_FILENAME", GetType(System.String)))
            dt.Columns.Add(New DataColumn("CHANNEL_CODE", GetType(System.String)))
            dt.Columns.Add(New DataColumn("DATA_DATE_Y", GetType(System.String)))
            dt.Columns.Add(New DataColumn("DATA_DATE_M", GetType(System.String)))
            dt.Columns.Add(New DataColumn("DATA_DATE_D", GetType(System.String)))
            dt.Columns.Add(New DataColumn("START_TIME", GetType(System.String)))
            dt.Columns.Add(New DataColumn("END_TIME", GetType(System.String)))
            dt.Columns.Add(New DataColumn("TITLE", GetType(System.String)))
            dt.Columns.Add(New DataColumn("SUB_TITLE", GetType(System.String)))
            dt.Columns.Add(New DataColumn("DETAIL", GetType(System.String)))
            dt.Columns.Add(New DataColumn("GENRE", GetType(System.String)))
            dt.Columns.Add(New DataColumn("GENRE_SUB", GetType(System.String)))
            dt.Columns.Add(New DataColumn("ENCHO_FLAG", GetType(System.String)))
            dt.Columns.Add(New DataColumn("ICON_NEWENDREP", GetType(System.String)))
            dt.Columns.Add(New DataColumn("ICON_OTHER", GetType(System.String)))
            dt.Columns.Add(New DataColumn("URL", GetType(System.String)))
            dt.Columns.Add(New DataColumn("IEPG_URL", GetType(System.String)))
            dt.Columns.Add(New DataColumn("G_CODE", GetType(System.String)))
            dt.Columns.Add(New DataColumn("MEMO", GetType(System.String)))

            Dim al As ArrayList = New ArrayList()
            ' With cmd_Date X, the search pattern is X*.dat. A missing folder throws
            ' DirectoryNotFoundException and takes the error path.
            Dim dirs() As String = System.IO.Directory.GetFiles(Path_Data_Epg, cmd_Date & "*.dat")
            Dim fname As String
            al.AddRange(dirs)
            For Each fname In al
                Using fs As New FileStream(fname, IO.FileMode.OpenOrCreate, IO.FileAccess.Read)
                    Using objFs As New StreamReader(fs, enc_jis)

                        While objFs.EndOfStream = False
                            ' The split ignores quoting, so a comma inside a title shifts every
                            ' later field one column to the right.
                            data = (System.IO.Path.GetFileName(fname) & "," & objFs.ReadLine).Split(CChar(","))

                            dRow = dt.NewRow
                            dRow.ItemArray = CType(data, Object())
                            dt.Rows.Add(dRow)

                        End While
                    End Using
                End Using
            Next


            Read_dv_Program = New DataView(dt)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(Read_dv_Program)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Function

    ''' <summary>
    ''' Reads a 9-column table from one file with no file-name prefix. SORT is Int32, so a
    ''' non-numeric first field fails the row conversion and takes the message path, returning
    ''' Nothing.
    ''' </summary>
    Public Shared Function Read_dv_UserChannel(ByVal Path_User_Channel As String) As DataView
        Dim dt As New DataTable
        Dim data As Array


        Dim dRow As DataRow

        Read_dv_UserChannel = Nothing

        Try

            dt.Columns.Add(New DataColumn("SORT", GetType(System.Int32)))
            dt.Columns.Add(New DataColumn("AREA_FILENAME", GetType(System.String)))
            dt.Columns.Add(New DataColumn("AREA_CODE", GetType(System.String)))
            dt.Columns.Add(New DataColumn("CHANNEL_FILENAME", GetType(System.String)))
            dt.Columns.Add(New DataColumn("CHANNEL_CODE", GetType(System.String)))
            dt.Columns.Add(New DataColumn("CHANNEL_NUM", GetType(System.String)))
            dt.Columns.Add(New DataColumn("CHANNEL_NAME", GetType(System.String)))
            dt.Columns.Add(New DataColumn("REMOCON_CODE", GetType(System.String)))
            dt.Columns.Add(New DataColumn("URL", GetType(System.String)))

            Using fs As New FileStream(Path_User_Channel, IO.FileMode.OpenOrCreate, IO.FileAccess.Read)
                Using objFs As New StreamReader(fs, enc_jis)
                    While objFs.EndOfStream = False
                        data = (objFs.ReadLine).Split(CChar(","))

                        dRow = dt.NewRow
                        dRow.ItemArray = CType(data, Object())
                        dt.Rows.Add(dRow)

                    End While
                End Using
            End Using

            Read_dv_UserChannel = New DataView(dt)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(Read_dv_UserChannel)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Function

    ''' <summary>
    ''' Builds the same style of 21-column table from one reservation file, with FILE_NAME taken
    ''' from that file's name. A missing file returns an empty view rather than Nothing. Exceptions
    ''' are logged to ErrorLog.txt, not shown, and return Nothing, which Main checks.
    ''' </summary>
    Public Shared Function Read_dv_Reserved(ByVal Path_Data_Rec As String) As DataView
        Dim dt As New DataTable
        Dim list As New ArrayList
        Dim data As Array

        Dim dRow As DataRow

        Read_dv_Reserved = Nothing

        Try

            dt.Columns.Add(New DataColumn("FILE_NAME", GetType(System.String)))
            dt.Columns.Add(New DataColumn("ID", GetType(System.String)))
            dt.Columns.Add(New DataColumn("CHANNEL_CODE", GetType(System.String)))
            dt.Columns.Add(New DataColumn("START_DATE_Y", GetType(System.String)))
            dt.Columns.Add(New DataColumn("START_DATE_M", GetType(System.String)))
            dt.Columns.Add(New DataColumn("START_DATE_D", GetType(System.String)))
            dt.Columns.Add(New DataColumn("END_DATE_Y", GetType(System.String)))
            dt.Columns.Add(New DataColumn("END_DATE_M", GetType(System.String)))
            dt.Columns.Add(New DataColumn("END_DATE_D", GetType(System.String)))
            dt.Columns.Add(New DataColumn("LOOP_DATE", GetType(System.String)))
            dt.Columns.Add(New DataColumn("START_TIME", GetType(System.String)))
            dt.Columns.Add(New DataColumn("END_TIME", GetType(System.String)))
            dt.Columns.Add(New DataColumn("TITLE", GetType(System.String)))
            dt.Columns.Add(New DataColumn("SUB_TITLE", GetType(System.String)))
            dt.Columns.Add(New DataColumn("DETAIL", GetType(System.String)))
            dt.Columns.Add(New DataColumn("COLOR", GetType(System.String)))
            dt.Columns.Add(New DataColumn("TUNER", GetType(System.String)))
            dt.Columns.Add(New DataColumn("PRIORITY", GetType(System.String)))
            dt.Columns.Add(New DataColumn("ENCHO_FLAG", GetType(System.String)))
            dt.Columns.Add(New DataColumn("RUN_FLAG", GetType(System.String)))
            dt.Columns.Add(New DataColumn("MEMO", GetType(System.String)))

            If System.IO.File.Exists(Path_Data_Rec) = True Then
                Using fs As New FileStream(Path_Data_Rec, IO.FileMode.OpenOrCreate, IO.FileAccess.Read)
                    Using objFs As New StreamReader(fs, enc_jis)
                        While objFs.EndOfStream = False
                            ' The file name is prefixed so the ID lands in the second column,
                            ' which is the column Main filters on.
                            data = (System.IO.Path.GetFileName(Path_Data_Rec) & "," & objFs.ReadLine).Split(CChar(","))

                            dRow = dt.NewRow
                            dRow.ItemArray = CType(data, Object())
                            dt.Rows.Add(dRow)

                        End While
                    End Using
                End Using
            End If
            Read_dv_Reserved = New DataView(dt)

        Catch ex As Exception
            Write_Error("Read_dv_Reserved", ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Maps 1 to 7 onto Sunday through Saturday as one-character Japanese names, the same numbering
    ''' VB's Weekday uses by default. Any other value gives an empty string.
    ''' </summary>
    Public Shared Function Weekday_Name(ByVal str As Integer) As String
        Weekday_Name = ""
        Try
            Select Case str
                Case 1 : Weekday_Name = "日"
                Case 2 : Weekday_Name = "月"
                Case 3 : Weekday_Name = "火"
                Case 4 : Weekday_Name = "水"
                Case 5 : Weekday_Name = "木"
                Case 6 : Weekday_Name = "金"
                Case 7 : Weekday_Name = "土"
            End Select
        Catch ex As Exception

        End Try
    End Function

End Class
