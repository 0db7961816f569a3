' Fetches a reservation list from a networked device over HTTP and saves it as comma-separated
' rows in a .dat file under data\rec, two folder levels above the executable's folder. Main allows
' one instance through a named mutex and writes a default .def parse definition when none exists.
' It then loads or creates the XML settings file, may show the settings form, and calls Get_RD
' when started with the integration argument. Get_RD loads four key=value conversion tables,
' chooses URL paths from the model number in the .version file, and hands the page text to one of
' two parsers. get_rdinfo makes the requests: it checks reachability, builds an Authorization
' value through a raw socket in rd_connect, reads a frame page to find a path segment, then
' fetches the list page itself. The steps pass data through shared fields (RD_IP, SERVER,
' RootPath, FileName1 and FileName2, pgno, Auth, Get_Flag), so Get_RD must set them before any
' request is made.
Imports System.Net ' HttpWebRequest用
Imports System.Net.Sockets
Imports System.IO   ' Stream用
Imports System.Text ' Encoding用
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports System.Xml.Serialization
Imports System.Text.RegularExpressions
Imports System.Drawing
''' <summary>
''' Every member is Shared, so all calls read and write one set of static fields; nothing here is
''' per-instance.
''' </summary>
Class ClassMain
    ''' <summary>
    ''' Used only when Check_Config reads an existing settings file; the save paths in Main create
    ''' their own serializer.
    ''' </summary>
    Private Shared serializer As XmlSerializer
    ''' <summary>
    ''' Kept in a shared field so the mutex stays referenced and owned for the life of the process,
    ''' which keeps a second copy from starting.
    ''' </summary>
    Private Shared _mutex As System.Threading.Mutex
    Private Shared sock As Socket
    Private Shared webreq As HttpWebRequest
    ''' <summary>
    ''' Shift-JIS is used to read the settings-side text files, the HTTP response bodies and the
    ''' error log, so all of these must be in that encoding.
    ''' </summary>
    Private Shared enc_jis As Encoding = System.Text.Encoding.GetEncoding("Shift-JIS")
    Public Shared cls_Config As New ClassConfig
    ''' <summary>
    ''' Set at the start of Main from the executable's folder and name; Check_Config and both save
    ''' blocks in Main depend on it being set first.
    ''' </summary>
    Private Shared ConfigFileName As String = ""

    Private Shared RD_IP As String = ""
    Private Shared RD_PORT As String = ""
    ''' <summary>
    ''' Evaluated at type initialization, while both parts are still empty, so it holds only ":"
    ''' until Get_RD rebuilds it from the resolved address and port; no request may be built before
    ''' that.
    ''' </summary>
    Private Shared SERVER As String = RD_IP & ":" & RD_PORT

    Private Shared RD_UserName As String = ""
    Private Shared RD_Password As String = ""
    ''' <summary>
    ''' These three defaults match models 1 and 2; Get_RD overwrites them for models 0, 1 and 2
    ''' before any request.
    ''' </summary>
    Private Shared RootPath As String = "/reserve"
    Private Shared FileName1 As String = "/b_rsv.htm"
    Private Shared FileName2 As String = "/reserve.htm"
    Public Shared Rd_Model As Integer = 0

    ''' <summary>
    ''' get_rdinfo searches the frame page for this name only when it is called with a file name
    ''' other than FileName1.
    ''' </summary>
    Private Shared FileName3 As String = "/proginfo.htm"
    Private Shared Run_Flag As Boolean = False
    ''' <summary>
    ''' Set True only after one of the parsers finishes without an exception; Get_RD writes the .dat
    ''' file only when it is True, so a failed or skipped fetch leaves the previous file in place.
    ''' </summary>
    Private Shared Get_Flag As Boolean = False
    ''' <summary>
    ''' The path segment found in the frame page; it is placed between RootPath and the second file
    ''' name in the second request.
    ''' </summary>
    Private Shared pgno As String = ""
    Private Shared rd_info As String = ""
    ''' <summary>
    ''' The Authorization header value from rd_connect; an empty string means the device sent no
    ''' challenge the code recognized, and the header is then left off.
    ''' </summary>
    Private Shared Auth As String = ""

    ''' <summary>
    ''' The tables map text found in the page to output values. Channel, week, tuner and run values
    ''' come from the .ChannelConvert, .WeekConvert, .TunerConvert and .RunConvert files;
    ''' Define_Data comes from the .def file.
    ''' </summary>
    Private Shared Channel_Data As New Hashtable
    Private Shared Week_Data As New Hashtable
    Private Shared Define_Data As New Hashtable
    Private Shared Tuner_Data As New Hashtable
    Private Shared Run_Data As New Hashtable

    ''' <summary>
    ''' Used only to turn the hand-built HTTP request in rd_connect into bytes.
    ''' </summary>
    Private Shared enc_ascii As Encoding = System.Text.Encoding.GetEncoding("ASCII")

    ''' <summary>
    ''' True when a command-line argument contains the integration marker; Main then takes the fetch
    ''' path instead of showing only the settings form.
    ''' </summary>
    Public Shared cmd_Flag As Boolean = False

    ''' <summary>
    ''' アプリケーションのメイン エントリ ポイントです。
    ''' </summary>
    ''' <remarks></remarks>
    <STAThread()> _
    Public Shared Sub Main()
        Try
            ' Example: an executable at C:\Tools\GetRD.exe gives C:\Tools\GetRD.config; the .def,
            ' .version and convert files are found the same way, beside the executable with its
            ' base name.
            ConfigFileName = GetAssmblyDirecrtory() & "\" & System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".config"

            Dim Config_FormShow_Flag As Boolean = False
            Dim Config_Flag As Boolean = False
            Dim isNew As Boolean

            ''非グローバルなMutexを生成する
            Application.EnableVisualStyles()
            Cursor.Current = System.Windows.Forms.Cursors.Default
            ' initiallyOwned is True, so the first process owns the mutex; isNew comes back False
            ' when another process already created a mutex of this name, and this instance then
            ' quits before touching any file.
            _mutex = New System.Threading.Mutex(True, "GET_RD", isNew)
            If isNew = False Then
                ''ミューテックスはすでに存在していた
                MessageBox.Show("多重起動はできません。", _
                "確認", MessageBoxButtons.OK, _
                MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            Dim formMain As New FormMain()

            ' Matching is by substring through InStr, and "config" is tested first. An argument
            ' containing both markers sets only Config_Flag, and arguments matching neither are
            ' ignored.
            For Each Arg As String In My.Application.CommandLineArgs
                If InStr(Arg, "config") > 0 Then
                    Config_Flag = True
                ElseIf InStr(Arg, "EpgNavi") > 0 Then
                    cmd_Flag = True
                End If

            Next

            ' The default definition is written only when no .def exists, so a user's edited file
            ' is never replaced. Code page 932 is Shift-JIS, the encoding Get_RDinfoList_Navi1
            ' later reads it with.
            If System.IO.File.Exists(GetAssmblyDirecrtory() & "\" & System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".def") = False Then
                Dim Write_Str As String = ""
                Write_Str = "#RD取得定義ファイル" & vbCrLf
                Write_Str = Write_Str & "#　RD-X5EX用" & vbCrLf
                Write_Str = Write_Str & "#<このファイルの説明>" & vbCrLf
                Write_Str = Write_Str & "#「#」が最初にあるとコメントとして無視されます" & vbCrLf
                Write_Str = Write_Str & "#　ROW_START･･･１予約情報の始まりを認識する文字列" & vbCrLf
                Write_Str = Write_Str & "#　RUN_FLAG_STRING･･･実行しないを認識する文字列「check_off.gif」見つからなければ基本実行ON" & vbCrLf
                Write_Str = Write_Str & "#　ENCHO_FLAG_STRING･･･延長するを認識する文字列見つからなければ基本延長なし" & vbCrLf
                Write_Str = Write_Str & "#　LINE0～15･･･ROW_STARTからの行数。「=」以降には正規表現で抽出する文字列を書いてください。(.NET形式:http://regex-guide.example/ASPNET20/RegEx/)" & vbCrLf
                Write_Str = Write_Str & "#　　　　　　　　　　　　　　　　　「=」以降何も書かなければただの行飛ばしになります。ENDを書くと1情報終了" & vbCrLf
                Write_Str = Write_Str & "#　正規表現で使うGROUP文字列" & vbCrLf
                Write_Str = Write_Str & "#　ID・・・一意のID" & vbCrLf
                Write_Str = Write_Str & "#　RUN_FLAG・・・実行するかしないかのフラグ。ONかどうかを判断する文字列はRUN_FLAG_STRINGで定義" & vbCrLf
                Write_Str = Write_Str & "#　TITLE・・・予約タイトル名" & vbCrLf
                Write_Str = Write_Str & "#　TUNER・・・チューナー(R1,R2,T1など)" & vbCrLf
                Write_Str = Write_Str & "#　CHANNEL・・・チャンネル（プログラムファイル名.ChannelConvertで変換できます）" & vbCrLf
                Write_Str = Write_Str & "#　DATE・・・日付または、毎週○○と入っている文字列（毎週○○はプログラムファイル名.WeekConvertで変換できます）" & vbCrLf
                Write_Str = Write_Str & "#　START_TIME・・・開始時間HH:MM" & vbCrLf
                Write_Str = Write_Str & "#　END_TIME・・・終了時間HH:MM" & vbCrLf
                Write_Str = Write_Str & "#　PRIORITY・・・優先度" & vbCrLf
                Write_Str = Write_Str & "#　ENCHO_FLAG・・・延長フラグ" & vbCrLf
                Write_Str = Write_Str & "" & vbCrLf
                ' A record starts at the first line that contains ROW_START. LINE0 to LINE5 are
                ' regexes applied to that line and the next five, the named groups fill the
                ' fields, and LINE6=END ends the record; LINE7 to LINE15 are never reached with
                ' these defaults.
                Write_Str = Write_Str & "ROW_START=/check_" & vbCrLf
                Write_Str = Write_Str & "RUN_FLAG_STRING=check_off.gif" & vbCrLf
                Write_Str = Write_Str & "LINE0=.*/img/parts/(?<RUN_FLAG>[^""]*)"" width.*" & vbCrLf
                Write_Str = Write_Str & "LINE1=.*b_proginfo.htm\?(?<ID>[^""]*)"" target=""body"">(?<TITLE>.+)</A></TD>.*" & vbCrLf
                Write_Str = Write_Str & "LINE2=.*parts/act_(?<TUNER>[^.]*)\.gif"">.*" & vbCrLf
                Write_Str = Write_Str & "LINE3=.*class=""text"">(?<CHANNEL>[^<]*)</td>.*" & vbCrLf
                Write_Str = Write_Str & "LINE4=.*class=""text"">(?<DATE>[^<]*)</td>.*" & vbCrLf
                Write_Str = Write_Str & "LINE5=.*class=""text""><font color=""#.*"">(?<START_TIME>[^<]*)</font>-<font color=""#.*"">(?<END_TIME>[^<]*)</font></td>.*" & vbCrLf
                Write_Str = Write_Str & "LINE6=END" & vbCrLf
                Write_Str = Write_Str & "LINE7=" & vbCrLf
                Write_Str = Write_Str & "LINE8=" & vbCrLf
                Write_Str = Write_Str & "LINE9=" & vbCrLf
                Write_Str = Write_Str & "LINE10=" & vbCrLf
                Write_Str = Write_Str & "LINE11=" & vbCrLf
                Write_Str = Write_Str & "LINE12=" & vbCrLf
                Write_Str = Write_Str & "LINE13=" & vbCrLf
                Write_Str = Write_Str & "LINE14=" & vbCrLf
                Write_Str = Write_Str & "LINE15=" & vbCrLf
                Using write_file As StreamWriter = New StreamWriter(GetAssmblyDirecrtory() & "\" & System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".def", True, System.Text.Encoding.GetEncoding(932))
                    write_file.Write(Write_Str)
                End Using
            End If

            ' Without the integration argument only the settings form runs and Main returns
            ' without fetching; the information message is left out when the config argument was
            ' given.
            If cmd_Flag = False Then
                If Config_Flag = False Then MessageBox.Show("EpgNavi本体から連携されていないため、設定画面のみ表示します。", _
                "確認", MessageBoxButtons.OK, _
                MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                ' Called so cls_Config holds the saved or default values before the form opens;
                ' the flag it sets is not needed here because the form is shown anyway.
                Check_Config(Config_FormShow_Flag)
                Application.Run(formMain)

                ' Settings are saved only when the form closes with OK; the old file is deleted
                ' and the whole cls_Config is written again, so any field the form did not change
                ' is kept as it was loaded.
                If formMain.DialogResult = DialogResult.OK Then

                    ' 設定ファイル削除
                    If System.IO.File.Exists(ConfigFileName) = True Then
                        System.IO.File.Delete(ConfigFileName)
                    End If

                    ' 初期化
                    Dim xs As New XmlSerializer(GetType(ClassConfig))
                    Using fs As New FileStream(ConfigFileName, FileMode.Create)
                        xs.Serialize(fs, cls_Config)
                    End Using
                    MessageBox.Show("正常に保存されました", "保存完了", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)


                End If
                Exit Sub
            End If

            ' On the integration path the form is shown only when Check_Config had to write
            ' defaults (first run or an unreadable file); otherwise the fetch starts at once.
            Check_Config(Config_FormShow_Flag)

            If Config_FormShow_Flag Then
                Application.Run(formMain)
                If formMain.DialogResult = DialogResult.OK Then

                    ' 設定ファイル削除
                    If System.IO.File.Exists(ConfigFileName) = True Then
                        System.IO.File.Delete(ConfigFileName)
                    End If

                    ' 初期化
                    Dim xs As New XmlSerializer(GetType(ClassConfig))
                    Using fs As New FileStream(ConfigFileName, FileMode.Create)
                        xs.Serialize(fs, cls_Config)
                    End Using

                    ' 保存完了メッセージ
                    MessageBox.Show("正常に保存されました", "保存完了", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                End If
            End If


            ' Reached whether or not the form was shown or saved, so a cancelled form still
            ' fetches with the values already in cls_Config.
            Get_RD()

        Catch ex As Exception
            ' Every exception that reaches here is both shown and appended to ErrorLog.txt.
            MessageBox.Show(ex.Message, "例外エラー発生(Main)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Write_Error("Main", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Every line of the .version file is read, and the last line that is exactly "1" or "2" sets
    ''' the result. Example: lines "2", "x", "1" give 1. A missing file, or a file with no such
    ''' line, gives 0; on a read error the value reached so far is returned.
    ''' </summary>
    Public Shared Function Read_Version() As Integer
        Dim Func_return As Integer = 0
        Try
            Dim configFile As String = GetAssmblyDirecrtory() & "\" & System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".version"
            Dim str As String = ""

            If System.IO.File.Exists(configFile) = True Then
                Using view As New FileStream(configFile, FileMode.Open, FileAccess.Read)
                    Using reader As New StreamReader(view, enc_jis)

                        While reader.EndOfStream = False
                            str = reader.ReadLine
                            If str = "1" Then
                                Func_return = 1
                            ElseIf str = "2" Then
                                Func_return = 2
                            End If
                        End While
                    End Using
                End Using
            Else
                Func_return = 0
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(Read_Version)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Write_Error("Read_Version", ex.Message)
        End Try
        Return Func_return
    End Function

    ''' <summary>
    ''' Sets up all shared state (model, address, port, paths, credentials, conversion tables), runs
    ''' the parser for the model and writes the .dat file. It returns early, without writing, when
    ''' the host cannot be resolved.
    ''' </summary>
    Public Shared Sub Get_RD()
        Dim filepath As String

        Try

            Dim rd_infoList As String
            Dim Get_File As String = ""
            Dim WeekConvertFilePath As String
            Dim ChannelConvertFilePath As String
            Dim TunerConvertFilePath As String
            Dim RunConvertFilePath As String

            ' The .version file decides the model for this run, replacing whatever the settings
            ' file held.
            cls_Config.RD_Model = Read_Version()

            RD_IP = cls_Config.RD_IP
            ' ByRef: a host name is replaced by its first resolved IPv4 address, because rd_connect
            ' needs a dotted IPv4 string for IPAddress.Parse.
            If Get_IPAddress(RD_IP) = False Then
                MessageBox.Show("IPアドレス(ホスト名)が不正です", _
                "エラー", MessageBoxButtons.OK, _
                MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' Kept as a string; rd_connect converts it back with CInt when it builds the endpoint.
            RD_PORT = cls_Config.RD_Port.ToString

            ' Model 0 reads the program pages and models 1 and 2 read the reserve pages. Any other
            ' value keeps the paths as they were, and the second Select then runs no parser, so
            ' Get_Flag stays False and no file is written.
            Select Case cls_Config.RD_Model
                Case 0
                    RootPath = "/program"
                    FileName1 = "/b_prgrm.htm"
                    FileName2 = "/program.htm"
                Case 1, 2
                    RootPath = "/reserve"
                    FileName1 = "/b_rsv.htm"
                    FileName2 = "/reserve.htm"
            End Select

            ' Like every WriteText call here, this writes only when log.txt already exists beside
            ' the executable, because the last-but-one argument turns on the existence check.
            WriteText("■■■■" & vbCrLf & RootPath & FileName1 & vbCrLf & "■■■" & vbCrLf, "\log.txt", True, False)

            ' Rebuilt here from the resolved IPv4 address and port; every request URL and the Host
            ' header use this value.
            SERVER = RD_IP & ":" & RD_PORT

            RD_UserName = cls_Config.RD_UserID
            RD_Password = cls_Config.RD_Password

            ' Each convert file is read the same way. A line needs an "=", key and value are
            ' trimmed, and the first line for a key wins because later duplicates are skipped.
            ' Only the text between the first and second "=" becomes the value, so "A = B = C"
            ' maps "A" to "B".
            WeekConvertFilePath = GetAssmblyDirecrtory() & "\" & System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".WeekConvert"


            Dim read_str As String = ""


            If System.IO.File.Exists(WeekConvertFilePath) Then
                Using file As FileStream = New FileStream(WeekConvertFilePath, FileMode.Open, FileAccess.Read)
                    Using reader As New StreamReader(file, enc_jis)
                        ' The table is cleared only when the file exists; with no file it stays as
                        ' it was, which within one run means empty.
                        Week_Data.Clear()
                        While reader.EndOfStream = False
                            read_str = reader.ReadLine()
                            If Microsoft.VisualBasic.InStr(read_str, "=") > 0 Then
                                If Week_Data(read_str.Split("="c)(0).Trim) Is Nothing Then
                                    Week_Data.Add(read_str.Split("="c)(0).Trim, read_str.Split("="c)(1).Trim)
                                End If
                            End If
                            read_str = ""
                        End While

                    End Using
                End Using
            End If

            ' Channel mapping is used by both parsers; a channel text with no entry here produces
            ' an empty channel column, but the row is still written.
            ChannelConvertFilePath = GetAssmblyDirecrtory() & "\" & System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".ChannelConvert"

            Dim Channel_str As String = ""

            If System.IO.File.Exists(ChannelConvertFilePath) Then
                Using file As FileStream = New FileStream(ChannelConvertFilePath, FileMode.Open, FileAccess.Read)
                    Using reader As New StreamReader(file, enc_jis)
                        Channel_Data.Clear()
                        While reader.EndOfStream = False
                            Channel_str = reader.ReadLine()
                            If Microsoft.VisualBasic.InStr(Channel_str, "=") > 0 Then
                                If Channel_Data(Channel_str.Split("="c)(0).Trim) Is Nothing Then
                                    Channel_Data.Add(Channel_str.Split("="c)(0).Trim, Channel_str.Split("="c)(1).Trim)
                                End If
                            End If
                            Channel_str = ""
                        End While
                    End Using
                End Using
            End If

            ' Tuner mapping is used only by Get_RDinfoList_Navi2; values with no entry are written
            ' unchanged.
            TunerConvertFilePath = GetAssmblyDirecrtory() & "\" & System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".TunerConvert"

            Dim Tuner_str As String = ""

            If System.IO.File.Exists(TunerConvertFilePath) Then
                Using file As FileStream = New FileStream(TunerConvertFilePath, FileMode.Open, FileAccess.Read)
                    Using reader As New StreamReader(file, enc_jis)
                        Tuner_Data.Clear()
                        While reader.EndOfStream = False
                            Tuner_str = reader.ReadLine()
                            If Microsoft.VisualBasic.InStr(Tuner_str, "=") > 0 Then
                                If Tuner_Data(Tuner_str.Split("="c)(0).Trim) Is Nothing Then
                                    Tuner_Data.Add(Tuner_str.Split("="c)(0).Trim, Tuner_str.Split("="c)(1).Trim)
                                End If
                            End If
                            Tuner_str = ""
                        End While
                    End Using
                End Using
            End If

            ' Run-flag mapping is used only by Get_RDinfoList_Navi2; values with no entry are
            ' written unchanged.
            RunConvertFilePath = GetAssmblyDirecrtory() & "\" & System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".RunConvert"

            Dim Run_str As String = ""

            If System.IO.File.Exists(RunConvertFilePath) Then
                Using file As FileStream = New FileStream(RunConvertFilePath, FileMode.Open, FileAccess.Read)
                    Using reader As New StreamReader(file, enc_jis)
                        Run_Data.Clear()
                        While reader.EndOfStream = False
                            Run_str = reader.ReadLine()
                            If Microsoft.VisualBasic.InStr(Run_str, "=") > 0 Then
                                If Run_Data(Run_str.Split("="c)(0).Trim) Is Nothing Then
                                    Run_Data.Add(Run_str.Split("="c)(0).Trim, Run_str.Split("="c)(1).Trim)
                                End If
                            End If
                            Run_str = ""
                        End While
                    End Using
                End Using
            End If

            rd_infoList = ""

            ' Both parsers call get_rdinfo and return "" when nothing was fetched, in which case
            ' Get_Flag is not set.
            Select Case cls_Config.RD_Model
                Case 0
                    rd_infoList = Get_RDinfoList_Navi1()
                Case 1, 2
                    rd_infoList = Get_RDinfoList_Navi2()
            End Select


            ' Get_UpDir_Path goes up two levels from the executable's folder. Example:
            ' C:\App\plugins\GetRD\GetRD.exe gives C:\App\data\rec\GetRD.dat.
            filepath = Get_UpDir_Path(GetAssmblyDirecrtory()) & "\data\rec\" & System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".dat"
            If System.IO.Directory.Exists(Get_UpDir_Path(GetAssmblyDirecrtory()) & "\data\rec\") = False Then
                System.IO.Directory.CreateDirectory(Get_UpDir_Path(GetAssmblyDirecrtory()) & "\data\rec\")
            End If


            ' The file is deleted and written fresh. A parse that found no valid rows still sets
            ' Get_Flag, so it replaces the old file with an empty one.
            If Get_Flag Then

                If System.IO.File.Exists(filepath) = True Then
                    System.IO.File.Delete(filepath)
                End If

                ''書き込み
                Using sw As New StreamWriter(filepath, True, System.Text.Encoding.GetEncoding(932))
                    sw.Write(rd_infoList)
                End Using
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(Get_RD)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Write_Error("Get_RD", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads cls_Config from the settings file, or writes defaults when the file is missing.
    ''' FormShow_Flag is set True only on the default path, which tells Main the user must review
    ''' the settings. Fields not assigned below keep whatever the current cls_Config instance holds.
    ''' </summary>
    Private Shared Sub Check_Config(ByRef FormShow_Flag As Boolean)

        Dim xs As XmlSerializer

        Try
            '' 設定ファイルが読み込めなかったらデフォルトで作成
            If System.IO.File.Exists(ConfigFileName) = False Then

                ' Default port 80 and empty credentials; an empty user ID and password also turn
                ' off masking for those values in WriteText.
                cls_Config.RD_IP = "192.168.1.15"
                cls_Config.RD_Port = 80
                cls_Config.RD_UserID = ""
                cls_Config.RD_Password = ""

                xs = New XmlSerializer(GetType(ClassConfig))
                Using fs As New FileStream(ConfigFileName, FileMode.Create)
                    xs.Serialize(fs, cls_Config)
                End Using

                xs = Nothing

                FormShow_Flag = True

            Else
                Try
                    ' Deserialize replaces the shared cls_Config object entirely, so any reference
                    ' to the old instance taken earlier no longer sees current settings.
                    Using fs As New FileStream(ConfigFileName, FileMode.OpenOrCreate, FileAccess.ReadWrite)
                        serializer = New XmlSerializer(GetType(ClassConfig))
                        cls_Config = DirectCast(serializer.Deserialize(fs), ClassConfig)
                    End Using
                Catch ex As Exception
                    System.IO.File.Delete(ConfigFileName)
                    MessageBox.Show("データに不整合が見つかったため初期化しました。", _
                    "データエラー", MessageBoxButtons.OK, _
                    MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    ' The file is gone now, so this call writes defaults and sets the caller's
                    ' FormShow_Flag.
                    Check_Config(FormShow_Flag)
                End Try
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(Check_Config)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Write_Error("Check_Config", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Sends one request without credentials over a raw TCP socket, so the challenge headers of the
    ''' reply can be read directly, then builds the matching Authorization value. The result is a
    ''' Digest or Basic string ending in CRLF, or "" when no challenge line is found or the exchange
    ''' fails.
    ''' </summary>
    Private Shared Function rd_connect(ByVal path As String) As String

        Dim buf As String = ""
        Dim retrun_str As String = ""


        Try

            Dim HTTPSend As String
            Dim HTTPSendByte() As Byte

            WriteText("■■■■" & vbCrLf & SERVER & vbCrLf & "■■■" & vbCrLf, "\log.txt", True, False)

            ' Connection: Close makes the server end the stream after replying, which is what
            ' stops the receive loop below when Receive returns 0.
            HTTPSend = "GET " & path & " HTTP/1.1" & vbCrLf & "Host: " & SERVER & vbCrLf & "Connection: Close" & vbCrLf & vbCrLf

            WriteText("■■■■" & vbCrLf & HTTPSend & vbCrLf & "■■■" & vbCrLf, "\log.txt", True, False)

            HTTPSendByte = enc_ascii.GetBytes(HTTPSend)

            ' IPAddress.Parse accepts only a literal address, and CInt fails on a non-numeric
            ' port; either failure goes to the Catch, which returns "".
            Dim remoteEP As New IPEndPoint(IPAddress.Parse(RD_IP), CInt(RD_PORT))
            sock = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            sock.Connect(remoteEP)

            sock.Send(HTTPSendByte, HTTPSendByte.Length, SocketFlags.None)

            ' A 256-byte buffer; each chunk is decoded on its own and appended until the peer
            ' closes the connection.
            Dim len(255) As Byte

            Do
                Dim Receive_Len As Integer = sock.Receive(len, len.Length, SocketFlags.None)
                If Receive_Len = 0 Then
                    Exit Do
                End If

                buf = buf & enc_jis.GetString(len, 0, Receive_Len)

            Loop

            sock.Shutdown(SocketShutdown.Both)
            sock.Close()


            WriteText("■■■■" & vbCrLf & buf & vbCrLf & "■■■" & vbCrLf, "\log.txt", True, False)

            Dim realm As String = ""
            Dim algorithm As String = ""
            Dim qop As String = ""
            Dim nonce As String = ""
            Dim nc As String = ""
            Dim cnonce As String = ""
            Dim gnonce As String = ""
            Dim ha1str As String = ""
            Dim ha2str As String = ""
            Dim response As String = ""
            Dim method_str As String = ""
            Dim uri_str As String = ""

            ' Every reply line containing "Authorization" or "Authenticate" is examined, and a
            ' later match overwrites an earlier result, so the last such line decides the scheme.
            Dim spLines() As String = Split(buf, vbCrLf)
            For Each data As String In spLines
                If InStr(data.ToString, "Authorization") Or InStr(data.ToString, "Authenticate") Then
                    If InStr(data.ToString, "Digest") Then
                        ' The regex needs realm, algorithm, qop and nonce in this order, each
                        ' quoted. If it fails, those fields stay empty, but a Digest header is
                        ' still built from the empty values.
                        Dim rxAUTH As Regex = New Regex(".*realm=""(?<1>[^""]*)"".*algorithm=""(?<2>[^""]*)"".*qop=""(?<3>[^""]*)"".*nonce=""(?<4>[^""]*)""", RegexOptions.Compiled)
                        Dim mAUTH As Match = rxAUTH.Match(data)
                        If mAUTH.Success Then
                            realm = mAUTH.Groups("1").Value
                            algorithm = mAUTH.Groups("2").Value
                            qop = mAUTH.Groups("3").Value
                            nonce = mAUTH.Groups("4").Value

                            ' The request count and client nonce are fixed values, so the same
                            ' challenge always produces the same response.
                            nc = "00000010" 'request count
                            cnonce = "e79e26e0d17c978d" 'client nonce
                        End If

                        ' The uri in the hash must equal the path later sent in the request; this
                        ' is why get_rdinfo calls this method again for its second path.
                        ha1str = RD_UserName & ":" & realm & ":" & RD_Password
                        ha2str = "GET:" & path

                        '[md5(user:realm:password)]:[nonce]:[nc]:[cnonce]:[qop]:[md5("method":"uri")]
                        response = MD5_Hash(ha1str) & ":" & nonce & ":" & nc & ":" & cnonce & ":" & qop & ":" & MD5_Hash(ha2str)
                        response = MD5_Hash(response)
                        retrun_str = "Digest username=""" & RD_UserName & """, " & _
                                                        "realm=""" & realm & """, " & _
                                                        "qop=""" & qop & """, " & _
                                                        "algorithm=""" & algorithm & """, " & _
                                                        "uri=""" & path & """, " & _
                                                        "nonce=""" & nonce & """ , " & _
                                                        "nc=" & nc & ", " & _
                                                        "cnonce=""" & cnonce & """, " & _
                                                        "response=""" & response & """" & vbCrLf

                    ElseIf InStr(data.ToString, "Basic") Then
                        ' The user:password text is encoded as Shift-JIS bytes by base64cnv before
                        ' Base64, so non-ASCII credentials are sent in that encoding.
                        retrun_str = "Basic " & base64cnv(RD_UserName & ":" & RD_Password) & vbCrLf
                    Else
                        retrun_str = ""
                    End If
                End If
            Next

        Catch ex As Exception
            ' The socket is closed on any failure; the caller then receives whatever header text
            ' had been built, normally "".
            If sock IsNot Nothing Then sock.Close()
            MessageBox.Show(ex.Message, "例外エラー発生(rd_connect)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Write_Error("rd_connect", ex.Message)
        End Try

        Return retrun_str

    End Function

    ''' <summary>
    ''' Fetches in two stages. First the frame page at RootPath &amp; Filename is read and the line
    ''' naming the second page gives the pgno segment; then RootPath/pgno plus the second file name
    ''' is fetched. The result is that body from its "&lt;body" line on, or "" when the host is
    ''' unreachable or an error occurs.
    ''' </summary>
    Private Shared Function get_rdinfo(ByVal Filename As String, ByVal Method As String, ByVal Referer As String) As String

        Dim buf As String = ""
        Dim buf2 As String = ""
        Dim buf3 As String = ""
        Dim retrun_str As String = ""

        Try

            WriteText("■■■■" & vbCrLf & SERVER & vbCrLf & "■■■" & vbCrLf, "\log.txt", True, False)

            ' Waits up to 60000 ms. Both 200 and 401 count as reachable, since the device may
            ' demand credentials; anything else shows a message and returns "".
            If Net_Check("http://" & SERVER & "/", 60000) = False Then
                MessageBox.Show("RDに到達できませんでした。ネットワーク、設定など確認してください", _
                    "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else

                Auth = rd_connect(RootPath & Filename)
                ' Only the first word of Auth, the scheme name, is logged, so the credential part
                ' of the header is not written.
                WriteText("■■■■" & vbCrLf & Auth.Split(" "c)(0) & vbCrLf & "■■■" & vbCrLf, "\log.txt", True, False)

                webreq = WebRequest.Create("http://" & SERVER & RootPath & Filename)


                webreq.Method = "GET"
                webreq.KeepAlive = True
                webreq.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows XP)"
                webreq.Referer = "http://" & SERVER & "/"

                If Auth <> "" Then
                    webreq.Headers.Add(HttpRequestHeader.Authorization, Auth)
                End If

                ' A 401 or other error status makes GetResponse throw, which ends this method
                ' through the Catch and returns "".
                Using responce As HttpWebResponse = webreq.GetResponse
                    Using responseStream As IO.Stream = responce.GetResponseStream
                        Using sr As New IO.StreamReader(responseStream, enc_jis)
                            buf = sr.ReadToEnd
                        End Using
                    End Using
                End Using

                WriteText("■■■■" & vbCrLf & buf & vbCrLf & "■■■" & vbCrLf, "\log.txt", True, False)

                Dim spLines() As String = Split(buf, vbCrLf)
                Dim datas(5) As Object

                ' Chooses the name to look for in the frame page. Example for models 1 and 2: the
                ' frame page /reserve/b_rsv.htm is searched for "/reserve.htm".
                If Filename = FileName1 Then
                    Filename = FileName2
                Else
                    Filename = FileName3
                End If

                ' The first matching line is split on "/" and element 2 is kept. Example: a line
                ' containing src="/reserve/123/reserve.htm" splits into [..src=", reserve, 123,
                ' reserve.htm..], so pgno is "123". The search stops at "</body>"; if nothing
                ' matched, pgno keeps its earlier value, which at first is "".
                For Each data As String In spLines
                    If InStr(data, Filename) > 0 Then
                        datas = Split(data, "/")
                        pgno = datas(2)
                        Exit For
                    ElseIf InStr(data, "</body>") > 0 Then
                        Exit For
                    End If
                Next

                buf = ""

                webreq = WebRequest.Create("http://" & SERVER & RootPath & "/" & pgno & Filename)

                webreq.Method = "GET"
                ' Redirects are not followed, so the response to this exact URL is what gets read.
                webreq.AllowAutoRedirect = False
                webreq.KeepAlive = True
                webreq.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows XP)"
                webreq.Referer = "http://" & SERVER & "/"

                ' Auth is built again for this second request's path.
                If Auth <> "" Then
                    ' A new Authorization value is requested only when the first request needed
                    ' one.
                    Auth = rd_connect(RootPath & "/" & pgno & Filename)
                    webreq.Headers.Add(HttpRequestHeader.Authorization, Auth)
                End If

                Using responce As HttpWebResponse = webreq.GetResponse
                    Using responseStream As IO.Stream = responce.GetResponseStream
                        Using sr As New IO.StreamReader(responseStream, enc_jis)
                            buf2 = sr.ReadToEnd
                        End Using
                    End Using
                End Using

                ' Checks the body text for "Unauthorized"; a 401 status would already have thrown
                ' above, so this catches pages that report failure in their content.
                If InStr(buf2, "Unauthorized") > 0 Then
                    MessageBox.Show("認証に失敗しました。IDとパスをご確認ください", _
                        "認証エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                End If
                WriteText("■■■■" & vbCrLf & buf2 & vbCrLf & "■■■" & vbCrLf, "\log.txt", True, False)
                Dim line_data As String = ""
                Dim spLines2() As String = Split(buf2, vbCrLf)
                ' Lines before the first "<body" line are dropped, and that line is replaced by
                ' "<html><body>". A later line containing "<body" starts the text over again, so
                ' the text after the last such line is what is kept. With no "<body" line the
                ' result is "".
                For Each line_data In spLines2
                    If InStr(line_data, "<body") > 0 Then
                        buf3 = "<html><body>" & vbCrLf
                    ElseIf buf3 <> "" Then
                        buf3 = buf3 & line_data & vbCrLf
                    End If
                Next

                retrun_str = buf3

                WriteText("■■■■" & vbCrLf & buf3 & vbCrLf & "■■■" & vbCrLf, "\log.txt", True, False)

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(get_rdinfo)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Write_Error("get_rdinfo", ex.Message)
        End Try

        Return retrun_str

    End Function

    ''' <summary>
    ''' Parses the list page line by line under the rules in the .def file and returns one CSV row
    ''' per complete record; Get_Flag is set only when the whole parse succeeds.
    ''' </summary>
    Private Shared Function Get_RDinfoList_Navi1() As String

        Dim Out_Str As String = ""
        Dim DefineFilepath As String

        DefineFilepath = GetAssmblyDirecrtory() & "\" & System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".def"

        Dim iPos As Integer = 0
        Dim Read_Str As String = ""
        Dim Write_Str As String = ""
        Dim Get_File As String = ""

        Dim ht_Hashtable As New Hashtable
        Dim chID As String = ""
        Dim chCH As String = ""
        Dim chT1 As String = ""
        Dim chT2 As String = ""
        Dim chT3 As String = ""
        Dim chWW As String = ""
        Dim chMM As String = ""
        Dim chDD As String = ""
        Dim chS1 As String = ""
        Dim chS2 As String = ""
        Dim chCC As String = ""
        Dim chE1 As String = ""
        Dim chPR As String = ""
        Dim chFL As String = ""
        Dim chEC As String = ""
        Dim line_Str As String = ""

        Dim Col_Str As String = ""
        Dim Row_Str As String = ""
        Dim Run_Str As String = ""

        Dim copyflag As Boolean = False

        Dim sb As New StringBuilder

        Try

            ' A .def line is skipped when it is empty, starts with "#" or has no "=". The key is
            ' the text before the first "=", and the value is everything after it, so a regex may
            ' contain "=". Both are trimmed. A key repeated in the file makes Hashtable.Add throw,
            ' which ends the parse through the Catch with no output.
            If System.IO.File.Exists(DefineFilepath) Then

                Using file As FileStream = New FileStream(DefineFilepath, FileMode.Open, FileAccess.Read)
                    Using reader As New StreamReader(file, enc_jis)
                        Define_Data.Clear()
                        While reader.EndOfStream = False
                            Read_Str = reader.ReadLine()
                            iPos = Microsoft.VisualBasic.InStr(Read_Str, "=")
                            If Read_Str <> "" Then
                                If Microsoft.VisualBasic.Mid(Read_Str, 1, 1) <> "#" And iPos > 0 Then
                                    Define_Data.Add(Microsoft.VisualBasic.Mid(Read_Str, 1, iPos - 1).Trim, _
                                                    Microsoft.VisualBasic.Mid(Read_Str, iPos + 1).Trim)

                                End If
                            End If
                            Read_Str = ""
                        End While
                    End Using
                End Using
            End If

            ' An empty page returns at once without setting Get_Flag, so Get_RD keeps the old .dat
            ' file.
            rd_info = get_rdinfo(FileName1, "GET", "")
            If rd_info = "" Then
                Return Out_Str
            End If

            WriteText("■■■■" & vbCrLf & rd_info & vbCrLf & "■■■" & vbCrLf, "\log.txt", True, False)
            ' All ten keys are created up front so the lookups below always find a key; a value
            ' that no pattern fills stays "".
            ht_Hashtable.Add("ID", "")
            ht_Hashtable.Add("RUN_FLAG", "")
            ht_Hashtable.Add("TITLE", "")
            ht_Hashtable.Add("TUNER", "")
            ht_Hashtable.Add("CHANNEL", "")
            ht_Hashtable.Add("DATE", "")
            ht_Hashtable.Add("START_TIME", "")
            ht_Hashtable.Add("END_TIME", "")
            ht_Hashtable.Add("PRIORITY", "")
            ht_Hashtable.Add("ENCHO_FLAG", "")

            Dim bs() As Byte

            ' The text is reread through a MemoryStream so that ReadLine can advance inside one
            ' record while the outer While loop moves from record to record.
            bs = enc_jis.GetBytes(rd_info)

            Using MS_Write As New MemoryStream

                If bs.Length = 0 Then Return Out_Str

                MS_Write.Write(bs, 0, bs.Length)
                MS_Write.Position = 0

                Using sr As New StreamReader(MS_Write, enc_jis)
                    While sr.EndOfStream = False
                        line_Str = sr.ReadLine
                        If line_Str <> "" Then
                            ' A substring test; once copyflag is set, the current line is LINE0's
                            ' input and the record fields are reset below.
                            If InStr(line_Str, Define_Data("ROW_START")) > 0 Then
                                copyflag = True
                            End If
                            ' copyflag returns to False only at an END entry. Each non-END step
                            ' reads the next line, including blank steps, which only skip a line.
                            ' The line read after the last pattern is not examined, because the
                            ' While loop reads a fresh one, so the next ROW_START must come at
                            ' least one line later. Without any END, copyflag stays True and the
                            ' following line starts a new record.
                            If copyflag Then
                                ht_Hashtable("ID") = ""
                                ht_Hashtable("RUN_FLAG") = ""
                                ht_Hashtable("TITLE") = ""
                                ht_Hashtable("TUNER") = ""
                                ht_Hashtable("CHANNEL") = ""
                                ht_Hashtable("DATE") = ""
                                ht_Hashtable("START_TIME") = ""
                                ht_Hashtable("END_TIME") = ""
                                ht_Hashtable("PRIORITY") = ""
                                ht_Hashtable("ENCHO_FLAG") = ""

                                chID = ""
                                chCH = ""
                                chT1 = ""
                                chT2 = ""
                                chT3 = ""
                                chWW = ""
                                chMM = ""
                                chDD = ""
                                chS1 = ""
                                chS2 = ""
                                chCC = cls_Config.RD_Color
                                chE1 = ""
                                chPR = ""
                                chFL = ""
                                chEC = ""

                                Row_Str = ""
                                Col_Str = ""
                                Run_Str = ""

                                If copyflag Then
                                    If Define_Data("LINE0") = "END" Then
                                        copyflag = False
                                    Else
                                        If Define_Data("LINE0") <> "" Then
                                            Extension_RD(line_Str, Define_Data("LINE0"), ht_Hashtable)
                                        End If
                                        ' At the end of the stream ReadLine returns Nothing; the
                                        ' next Extension_RD call then fails inside its own Catch
                                        ' and only logs, leaving the fields unchanged.
                                        line_Str = sr.ReadLine
                                    End If
                                End If

                                If copyflag Then
                                    If Define_Data("LINE1") = "END" Then
                                        copyflag = False
                                    Else
                                        If Define_Data("LINE1") <> "" Then
                                            Extension_RD(line_Str, Define_Data("LINE1"), ht_Hashtable)
                                        End If
                                        line_Str = sr.ReadLine
                                    End If
                                End If

                                If copyflag Then
                                    If Define_Data("LINE2") = "END" Then
                                        copyflag = False
                                    Else
                                        If Define_Data("LINE2") <> "" Then
                                            Extension_RD(line_Str, Define_Data("LINE2"), ht_Hashtable)
                                        End If
                                        line_Str = sr.ReadLine
                                    End If
                                End If

                                If copyflag Then
                                    If Define_Data("LINE3") = "END" Then
                                        copyflag = False
                                    Else
                                        If Define_Data("LINE3") <> "" Then
                                            Extension_RD(line_Str, Define_Data("LINE3"), ht_Hashtable)
                                        End If
                                        line_Str = sr.ReadLine
                                    End If
                                End If

                                If copyflag Then
                                    If Define_Data("LINE4") = "END" Then
                                        copyflag = False
                                    Else
                                        If Define_Data("LINE4") <> "" Then
                                            Extension_RD(line_Str, Define_Data("LINE4"), ht_Hashtable)
                                        End If
                                        line_Str = sr.ReadLine
                                    End If
                                End If

                                If copyflag Then
                                    If Define_Data("LINE5") = "END" Then
                                        copyflag = False
                                    Else
                                        If Define_Data("LINE5") <> "" Then
                                            Extension_RD(line_Str, Define_Data("LINE5"), ht_Hashtable)
                                        End If
                                        line_Str = sr.ReadLine
                                    End If
                                End If

                                If copyflag Then
                                    If Define_Data("LINE6") = "END" Then
                                        copyflag = False
                                    Else
                                        If Define_Data("LINE6") <> "" Then
                                            Extension_RD(line_Str, Define_Data("LINE6"), ht_Hashtable)
                                        End If
                                        line_Str = sr.ReadLine
                                    End If
                                End If

                                If copyflag Then
                                    If Define_Data("LINE7") = "END" Then
                                        copyflag = False
                                    Else
                                        If Define_Data("LINE7") <> "" Then
                                            Extension_RD(line_Str, Define_Data("LINE7"), ht_Hashtable)
                                        End If
                                        line_Str = sr.ReadLine
                                    End If
                                End If
                                If copyflag Then
                                    If Define_Data("LINE8") = "END" Then
                                        copyflag = False
                                    Else
                                        If Define_Data("LINE8") <> "" Then
                                            Extension_RD(line_Str, Define_Data("LINE8"), ht_Hashtable)
                                        End If
                                        line_Str = sr.ReadLine
                                    End If
                                End If

                                If copyflag Then
                                    If Define_Data("LINE9") = "END" Then
                                        copyflag = False
                                    Else
                                        If Define_Data("LINE9") <> "" Then
                                            Extension_RD(line_Str, Define_Data("LINE9"), ht_Hashtable)
                                        End If
                                        line_Str = sr.ReadLine
                                    End If
                                End If

                                If copyflag Then
                                    If Define_Data("LINE10") = "END" Then
                                        copyflag = False
                                    Else
                                        If Define_Data("LINE10") <> "" Then
                                            Extension_RD(line_Str, Define_Data("LINE10"), ht_Hashtable)
                                        End If
                                        line_Str = sr.ReadLine
                                    End If
                                End If

                                If copyflag Then
                                    If Define_Data("LINE11") = "END" Then
                                        copyflag = False
                                    Else
                                        If Define_Data("LINE11") <> "" Then
                                            Extension_RD(line_Str, Define_Data("LINE11"), ht_Hashtable)
                                        End If
                                        line_Str = sr.ReadLine
                                    End If
                                End If

                                If copyflag Then
                                    If Define_Data("LINE12") = "END" Then
                                        copyflag = False
                                    Else
                                        If Define_Data("LINE12") <> "" Then
                                            Extension_RD(line_Str, Define_Data("LINE12"), ht_Hashtable)
                                        End If
                                        line_Str = sr.ReadLine
                                    End If
                                End If

                                If copyflag Then
                                    If Define_Data("LINE13") = "END" Then
                                        copyflag = False
                                    Else
                                        If Define_Data("LINE13") <> "" Then
                                            Extension_RD(line_Str, Define_Data("LINE13"), ht_Hashtable)
                                        End If
                                        line_Str = sr.ReadLine
                                    End If
                                End If

                                If copyflag Then
                                    If Define_Data("LINE14") = "END" Then
                                        copyflag = False
                                    Else
                                        If Define_Data("LINE14") <> "" Then
                                            Extension_RD(line_Str, Define_Data("LINE14"), ht_Hashtable)
                                        End If
                                        line_Str = sr.ReadLine
                                    End If
                                End If

                                If copyflag Then
                                    If Define_Data("LINE15") = "END" Then
                                        copyflag = False
                                    Else
                                        If Define_Data("LINE15") <> "" Then
                                            Extension_RD(line_Str, Define_Data("LINE15"), ht_Hashtable)
                                        End If
                                        line_Str = sr.ReadLine
                                    End If
                                End If

                                If ht_Hashtable("ID") <> "" Then chID = ht_Hashtable("ID")
                                ' The run flag becomes "False" when the captured text contains
                                ' RUN_FLAG_STRING and "True" otherwise. Example with the default
                                ' definition: "check_off.gif" gives False and "check_on.gif" gives
                                ' True. With no capture the column stays empty.
                                If ht_Hashtable("RUN_FLAG") <> "" Then
                                    chFL = ht_Hashtable("RUN_FLAG")
                                    If Microsoft.VisualBasic.InStr(ht_Hashtable("RUN_FLAG"), Define_Data("RUN_FLAG_STRING")) > 0 Then
                                        chFL = "False"
                                    Else
                                        chFL = "True"
                                    End If
                                End If

                                If ht_Hashtable("TITLE") <> "" Then
                                    chT3 = ht_Hashtable("TITLE")
                                    ' &gt; and &lt; are replaced before &amp;, so "&amp;lt;" ends
                                    ' up as "＆lt;" rather than "＜".
                                    chT3 = chT3.Replace("&gt;", "＞")
                                    chT3 = chT3.Replace("&lt;", "＜")
                                    chT3 = chT3.Replace("&nbsp;", "")
                                    chT3 = chT3.Replace("&amp;", "＆")
                                    chT3 = chT3.Replace("&quot;", "’")
                                    chT3 = chT3.Replace(",", "，")
                                    chT3 = chT3.Replace("</br>", "")
                                    chT3 = chT3.Replace("</BR>", "")
                                    chT3 = chT3.Replace("<br>", "")
                                    chT3 = chT3.Replace("<BR>", "")
                                End If

                                ' In this parser the tuner text is written as captured; Tuner_Data
                                ' is not consulted.
                                If ht_Hashtable("TUNER") <> "" Then chE1 = ht_Hashtable("TUNER")
                                If ht_Hashtable("CHANNEL") <> "" Then
                                    ' An unknown channel text gives Nothing from the table, which
                                    ' is turned into "" so the row can still be assembled.
                                    chCH = Channel_Data(ht_Hashtable("CHANNEL"))
                                    If chCH = Nothing Then chCH = ""
                                End If

                                ' A date found in Week_Data is replaced by its mapped value and
                                ' kept in chDD. Otherwise it is read as number/number/number.
                                ' Example: "7/8/9" gives chT1 "7", chT2 "8", chWW "9", and chDD is
                                ' cleared.
                                If ht_Hashtable("DATE") <> "" Then
                                    chDD = ht_Hashtable("DATE")
                                    If Week_Data(chDD) <> "" Then
                                        chDD = Week_Data(chDD)
                                    Else
                                        chT1 = Extension(chDD, "(?<1>[0-9]{1,4})\/[0-9]{1,2}\/[0-9]{1,2}\.*")
                                        chT2 = Extension(chDD, "[0-9]{1,4}\/(?<1>[0-9]{1,2})\/[0-9]{1,2}\.*")
                                        chWW = Extension(chDD, "[0-9]{1,4}\/[0-9]{1,2}\/(?<1>[0-9]{1,2})\.*")
                                        chDD = ""
                                    End If
                                End If

                                If ht_Hashtable("START_TIME") <> "" Then chS1 = ht_Hashtable("START_TIME")
                                If ht_Hashtable("END_TIME") <> "" Then chS2 = ht_Hashtable("END_TIME")
                                If ht_Hashtable("PRIORITY") <> "" Then chPR = ht_Hashtable("PRIORITY")
                                If ht_Hashtable("ENCHO_FLAG") <> "" Then chEC = ht_Hashtable("ENCHO_FLAG")

                                ' And binds tighter than Or, so a row needs an ID, start and end
                                ' times, and either all three date parts or a weekly value. Each
                                ' row has 20 comma-separated fields: ID, channel, the three date
                                ' parts, three empty fields, weekly value, start, end, title, two
                                ' empty fields, colour, tuner, two empty fields, run flag, and a
                                ' trailing empty field.
                                If chID <> "" And ((chT1 <> "" And chT2 <> "" And chWW <> "" Or (chDD <> "")) And chS1 <> "" And chS2 <> "") Then
                                    sb.Append(chID & "," & chCH & "," & chT1 & "," & chT2 & "," & chWW & ",,,," & chDD & "," & chS1 & "," & chS2 & "," & chT3 & ",,," & chCC & "," & chE1 & ",,," & chFL & "," & vbCrLf)
                                End If

                            End If
                        End If
                    End While
                End Using
            End Using

            ' Set even when no row was produced, so Get_RD still rewrites the output file.
            Get_Flag = True
            Out_Str = sb.ToString()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(Get_RDinfoList_Navi1)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Write_Error("Get_RDinfoList_Navi1", ex.Message)
        End Try

        Return Out_Str

    End Function

    ''' <summary>
    ''' Parses a page in which each record is one script line of items of the form cN[id]="value";
    ''' separated by semicolons. N picks the field and the id part is not used. It returns the same
    ''' 20-field rows as Get_RDinfoList_Navi1 and sets Get_Flag when the parse completes.
    ''' </summary>
    Private Shared Function Get_RDinfoList_Navi2() As String

        Dim Out_Str As String = ""

        Dim Array_Readarray() As String
        Dim Array_Txtarray() As String

        Dim chID As String
        Dim chCH As String
        Dim chT1 As String
        Dim chT2 As String
        Dim chT3 As String
        Dim chWW As String
        Dim chMM As String
        Dim chDD As String
        Dim chS1 As String
        Dim chS2 As String
        Dim chCC As String
        Dim chE1 As String
        Dim chPR As String
        Dim chFL As String
        Dim chEC As String
        Dim line_Str As String

        ' get_rdinfo catches its own errors and returns "", so an empty result here means nothing
        ' to parse, and Get_Flag stays False.
        rd_info = get_rdinfo(FileName1, "GET", "")
        If rd_info = "" Then
            Return Out_Str
        End If

        WriteText("■■■■" & vbCrLf & rd_info & vbCrLf & "■■■" & vbCrLf, "\log.txt", True, False)

        Dim Col_Str As String
        Dim Row_Str As String
        Dim Run_Str As String

        Dim i_loop As Integer = 0
        Dim r_loop As Integer = 0
        chID = ""
        chCH = ""
        chT1 = ""
        chT2 = ""
        chT3 = ""
        chWW = ""
        chMM = ""
        chDD = ""
        chS1 = ""
        chS2 = ""
        chCC = ""
        chE1 = ""
        chPR = ""
        chFL = ""
        chEC = ""
        Col_Str = ""
        Run_Str = ""
        Row_Str = ""
        Dim rx As Regex
        Dim m As Match

        Dim Text_Number As String = ""

        Dim sb As New StringBuilder

        line_Str = ""
        Dim tmp_Line As String = ""
        Dim Tmp_str As String = ""

        Try

            ' Split on LF only, so each line keeps its trailing CR. That CR ends up in the final
            ' piece after the last quote-semicolon, which matches no item and is ignored.
            For Each line_Str In Split(rd_info, vbLf)
                ' A line is a record only if it contains both `]="` and ";"; every other line of
                ' the page is skipped.
                If InStr(line_Str, "]=""") > 0 And InStr(line_Str, ";") > 0 Then
                    chID = ""
                    chCH = ""
                    chT1 = ""
                    chT2 = ""
                    chT3 = ""
                    chWW = ""
                    chMM = ""
                    chDD = ""
                    chS1 = ""
                    chS2 = ""
                    chCC = cls_Config.RD_Color
                    chE1 = ""
                    chPR = ""
                    chFL = ""
                    chEC = ""

                    Row_Str = ""
                    Col_Str = ""
                    Run_Str = ""
                    Text_Number = ""
                    ' Entities are turned into full-width spaces before splitting, so an encoded
                    ' quote inside a value cannot act as a separator. Example:
                    ' c1[0]="12";c3[0]="News"; splits into c1[0]="12, c3[0]="News and a remainder.
                    Array_Txtarray = Split(line_Str.Replace("&nbsp;", "　").Replace("&amp;", "　").Replace("&lt;", "　").Replace("&gt;", "　").Replace("&quot;", "　"), """;")

                    For Each Tmp_str In Array_Txtarray
                        ' Case is ignored and Singleline is set, so a value may run to the end of
                        ' its piece; item holds the field number and value holds the text after
                        ' the opening quote.
                        rx = New Regex("c(?<item>[0-9]*)\[(?<id>[0-9]*)\]=""(?<value>.*)", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                        m = rx.Match(Tmp_str)
                        If m.Success Then
                            Select Case m.Groups("item").Value
                                Case "1"
                                    chID = m.Groups("value").Value
                                Case "2"
                                    chFL = m.Groups("value").Value

                                    ' The run value is replaced only when Run_Data has a non-empty
                                    ' entry for it; otherwise the page text is written as is.
                                    If Run_Data(chFL) <> "" Then
                                        chFL = Run_Data(chFL)
                                    End If

                                Case "3"
                                    chT3 = m.Groups("value").Value
                                    chT3 = chT3.Replace("&gt;", "＞")
                                    chT3 = chT3.Replace("&lt;", "＜")
                                    chT3 = chT3.Replace("&nbsp;", "")
                                    chT3 = chT3.Replace("&amp;", "＆")
                                    chT3 = chT3.Replace("&quot;", "’")
                                    chT3 = chT3.Replace(",", "，")
                                    chT3 = chT3.Replace("</br>", "")
                                    chT3 = chT3.Replace("</BR>", "")
                                    chT3 = chT3.Replace("<br>", "")
                                    chT3 = chT3.Replace("<BR>", "")
                                Case "4"
                                    chE1 = m.Groups("value").Value
                                    If Tuner_Data(chE1) <> "" Then
                                        chE1 = Tuner_Data(chE1)
                                    End If
                                Case "5"
                                    ' An unknown channel gives Nothing from the table, so the next
                                    ' line turns it into "" and the row is still written.
                                    chCH = Channel_Data(m.Groups("value").Value)
                                    If chCH = Nothing Then chCH = ""
                                Case "6"
                                    chDD = m.Groups("value").Value
                                    ' Same rule as in Get_RDinfoList_Navi1: a mapped weekly value
                                    ' goes into chDD; otherwise the year, month and day parts are
                                    ' taken and chDD is cleared.
                                    If Week_Data(chDD) <> "" Then
                                        chDD = Week_Data(chDD)
                                    Else
                                        chT1 = Extension(chDD, "(?<1>[0-9]{1,4})\/[0-9]{1,2}\/[0-9]{1,2}\.*")
                                        chT2 = Extension(chDD, "[0-9]{1,4}\/(?<1>[0-9]{1,2})\/[0-9]{1,2}\.*")
                                        chWW = Extension(chDD, "[0-9]{1,4}\/[0-9]{1,2}\/(?<1>[0-9]{1,2})\.*")
                                        chDD = ""
                                    End If
                                Case "7"
                                    chS1 = m.Groups("value").Value
                                Case "8"
                                    chS2 = m.Groups("value").Value
                                ' Items 9 to 15 match but set nothing; numbers with no case are
                                ' ignored the same way.
                                Case "9"
                                Case "10"
                                Case "11"
                                Case "12"
                                Case "13"
                                Case "14"
                                Case "15"
                                Case "16"
                                    chPR = m.Groups("value").Value

                                Case "17"
                                    chEC = m.Groups("value").Value
                            End Select
                        End If
                    Next
                    ' Same completeness rule and column layout as in Get_RDinfoList_Navi1, so both
                    ' parsers produce rows of one format.
                    If chID <> "" And ((chT1 <> "" And chT2 <> "" And chWW <> "" Or (chDD <> "")) And chS1 <> "" And chS2 <> "") Then
                        sb.Append(chID & "," & chCH & "," & chT1 & "," & chT2 & "," & chWW & ",,,," & chDD & "," & chS1 & "," & chS2 & "," & chT3 & ",,," & chCC & "," & chE1 & ",,," & chFL & "," & vbCrLf)
                    End If
                End If
            Next

            Get_Flag = True
            Out_Str = sb.ToString()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(Get_RDinfoList_Navi2)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Write_Error("Get_RDinfoList_Navi2", ex.Message)
        End Try


        Return Out_Str

    End Function

    ''' <summary>
    ''' Shifts early-morning hours past midnight onto the previous day's clock. Example: "01:30"
    ''' gives hour 1, which becomes 25, and the result is "25:30". An empty string gives "00". A
    ''' non-numeric hour makes CInt throw, which is logged, and "" is returned.
    ''' </summary>
    Private Shared Function ReplaceTime(ByVal str As String) As String

        Dim ReturnStr As String = ""

        Dim iTime As Integer


        Try

            If str <> "" Then
                iTime = CInt(Mid(str, 1, 2))

                If iTime >= 0 And iTime < 5 Then
                    iTime = iTime + 24
                End If

            End If

            ' Keeps up to three characters after the two-digit hour, e.g. ":30", and pads
            ' one-digit hours with a leading zero.
            ReturnStr = Right("0" & iTime, 2) & Mid(str, 3, 3)

        Catch ex As Exception
            Write_Error("ReplaceTime", ex.Message)
        End Try

        Return ReturnStr

    End Function

    ''' <summary>
    ''' Returns group 1 of the last match in strTag, or "" when nothing matches or the pattern is
    ''' invalid. Example: "7/8/9" with the year pattern gives "7".
    ''' </summary>
    Private Shared Function Extension(ByVal strTag As String, ByVal strPattern As String) As String
        Dim strReturn As String = ""

        Try
            Dim rx As New System.Text.RegularExpressions.Regex(strPattern, RegexOptions.IgnoreCase Or RegexOptions.Compiled)
            Dim m As System.Text.RegularExpressions.Match


            m = rx.Match(strTag)
            While m.Success
                strReturn = m.Groups(1).Value
                m = m.NextMatch()
            End While

        Catch ex As Exception
            Write_Error("Extension", ex.Message)
        End Try
        Return strReturn

    End Function

    ''' <summary>
    ''' Every match of the pattern is scanned, and a non-empty named group copies into the table
    ''' under the same key. A group the pattern does not define reads as empty, so the pattern
    ''' changes only the keys it names; a later match overwrites an earlier one.
    ''' </summary>
    Private Shared Sub Extension_RD(ByVal strTag As String, ByVal strPattern As String, ByRef hash_Data As Hashtable)

        Try
            Dim rx As New System.Text.RegularExpressions.Regex(strPattern, RegexOptions.IgnoreCase Or RegexOptions.Compiled)
            Dim m As System.Text.RegularExpressions.Match

            m = rx.Match(strTag)
            While m.Success
                If m.Groups("ID").Value <> "" Then hash_Data("ID") = m.Groups("ID").Value
                If m.Groups("RUN_FLAG").Value <> "" Then hash_Data("RUN_FLAG") = m.Groups("RUN_FLAG").Value
                If m.Groups("TITLE").Value <> "" Then hash_Data("TITLE") = m.Groups("TITLE").Value
                If m.Groups("TUNER").Value <> "" Then hash_Data("TUNER") = m.Groups("TUNER").Value
                If m.Groups("CHANNEL").Value <> "" Then hash_Data("CHANNEL") = m.Groups("CHANNEL").Value
                If m.Groups("DATE").Value <> "" Then hash_Data("DATE") = m.Groups("DATE").Value
                If m.Groups("START_TIME").Value <> "" Then hash_Data("START_TIME") = m.Groups("START_TIME").Value
                If m.Groups("END_TIME").Value <> "" Then hash_Data("END_TIME") = m.Groups("END_TIME").Value
                If m.Groups("PRIORITY").Value <> "" Then hash_Data("PRIORITY") = m.Groups("PRIORITY").Value
                If m.Groups("ENCHO_FLAG").Value <> "" Then hash_Data("ENCHO_FLAG") = m.Groups("ENCHO_FLAG").Value
                m = m.NextMatch()
            End While

        Catch ex As Exception
            Write_Error("Extension_RD", ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Shift-JIS bytes are Base64-encoded; used only for Basic credentials.
    ''' </summary>
    Private Shared Function base64cnv(ByVal str As String) As String
        Dim byt() As Byte = System.Text.Encoding.GetEncoding("shift_jis").GetBytes(str)
        Return System.Convert.ToBase64String(byt)
    End Function
    ''' <summary>
    ''' Returns the MD5 of the string's ASCII bytes as 32 lowercase hex characters. Characters
    ''' outside ASCII are encoded as "?" before hashing.
    ''' </summary>
    Private Shared Function MD5_Hash(ByVal instr As String) As String
        Dim md5 As New MD5CryptoServiceProvider
        Dim test As Byte() = md5.ComputeHash(Encoding.ASCII.GetBytes(instr))
        Dim test2 As New StringBuilder()
        '結果をHexに変換する
        For Each cunit As Byte In test
            test2.Append(cunit.ToString("x2"))
        Next
        Return test2.ToString()
    End Function

    ''' <summary>
    ''' Returns True for a 200 or 401 status and False for other statuses, timeouts or connection
    ''' failures. A 401 arrives as a WebException with ProtocolError, which is why the status is
    ''' checked again in the Catch. The shared webreq field is reused and set to Nothing afterwards,
    ''' so this must finish before get_rdinfo creates its own request.
    ''' </summary>
    Private Shared Function Net_Check(ByVal HostUrl As String, ByVal PingTimeOut As Integer) As Boolean
        Net_Check = False
        webreq = WebRequest.Create(HostUrl)
        webreq.Timeout = PingTimeOut
        Dim responce As HttpWebResponse = Nothing
        Try
            responce = webreq.GetResponse
            webreq.Abort()
            If responce.StatusCode = HttpStatusCode.OK Or responce.StatusCode = HttpStatusCode.Unauthorized Then
                Net_Check = True
            End If
            responce.GetResponseStream.Close()
        Catch ex As System.Net.WebException
            If (ex.Status = WebExceptionStatus.ProtocolError) Then
                Dim errorResponse As HttpWebResponse = ex.Response
                If errorResponse.StatusCode = HttpStatusCode.OK Or errorResponse.StatusCode = HttpStatusCode.Unauthorized Then
                    Net_Check = True
                End If
                errorResponse.Close()
            End If
        Finally
            If responce IsNot Nothing Then
                responce.Close()
                responce = Nothing
            End If
            If webreq IsNot Nothing Then
                webreq = Nothing
            End If
        End Try
    End Function
    ''' <summary>
    ''' The folder of the running executable; every side file (config, def, version, convert files,
    ''' logs) is placed there.
    ''' </summary>
    Public Shared Function GetAssmblyDirecrtory() As String
        GetAssmblyDirecrtory = My.Application.Info.DirectoryPath.ToString
    End Function
    ''' <summary>
    ''' Applies GetDirectoryName twice, giving the parent of the given path's parent. Example:
    ''' C:\App\plugins\GetRD gives C:\App.
    ''' </summary>
    Public Shared Function Get_UpDir_Path(ByVal Path As String) As String

        Dim str_Folder As String = ""

        str_Folder = System.IO.Path.GetDirectoryName(Path)
        Get_UpDir_Path = System.IO.Path.GetDirectoryName(str_Folder)


    End Function
    ''' <summary>
    ''' FilePath is appended directly to the executable's folder, so it must start with "\". With
    ''' ExistsCheck the call does nothing unless the file already exists, which lets a user turn
    ''' logging on by creating the file; ExistsDelete starts a new file.
    ''' </summary>
    Public Shared Sub WriteText(ByVal mes As String, ByVal FilePath As String, ByVal ExistsCheck As Boolean, ByVal ExistsDelete As Boolean)
        Dim Create_Path As String = GetAssmblyDirecrtory() & FilePath
        If ExistsCheck Then
            If Not System.IO.File.Exists(Create_Path) Then
                Return
            End If
        End If
        If ExistsDelete Then
            If System.IO.File.Exists(Create_Path) = True Then
                System.IO.File.Delete(Create_Path)
            End If
        End If

        Try

            Using fs As New System.IO.FileStream(Create_Path, _
                    System.IO.FileMode.OpenOrCreate, _
                    System.IO.FileAccess.ReadWrite)
                Dim DeclareEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift-JIS")
                Using w As New System.IO.StreamWriter(fs, DeclareEncoding)
                    ' OpenOrCreate does not truncate, so the writer seeks to the end to append.
                    w.BaseStream.Seek(0, System.IO.SeekOrigin.End)

                    ' Configured values are replaced with placeholders before writing. The
                    ' replacement is plain substring matching, so with port 80 every "80" in the
                    ' message, wherever it occurs, becomes the port placeholder.
                    If cls_Config.RD_UserID <> "" Then mes = mes.Replace(cls_Config.RD_UserID, "***User_ID***")
                    If cls_Config.RD_Password <> "" Then mes = mes.Replace(cls_Config.RD_Password, "****User_Pass***")
                    If cls_Config.RD_IP <> "" Then mes = mes.Replace(cls_Config.RD_IP, "***.***IP***.***")
                    If cls_Config.RD_Port.ToString <> "" Then mes = mes.Replace(cls_Config.RD_Port.ToString, "***Port***")

                    w.Write(mes.ToString)
                End Using
            End Using

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Accepts "RRGGBB" with or without "#". Each pair is tested as a hexadecimal literal. Example:
    ''' "#FF8000" gives red 255, green 128, blue 0. A wrong length or non-hex text returns
    ''' Default_Color.
    ''' </summary>
    Public Shared Function Get_Color(ByVal RRGGBB As String, ByVal Default_Color As Color) As Color

        Dim strR As String = ""
        Dim strG As String = ""
        Dim strB As String = ""
        Dim obj_Color As Color = Default_Color

        Try
            If RRGGBB <> "" Then
                RRGGBB = RRGGBB.Replace("#", "")
                If RRGGBB <> "" Then
                    If RRGGBB.ToString.Length = 6 Then
                        strR = "&H" & Mid$(RRGGBB, 1, 2)
                        strG = "&H" & Mid$(RRGGBB, 3, 2)
                        strB = "&H" & Mid$(RRGGBB, 5, 2)
                        If IsNumeric(strR) And IsNumeric(strG) And IsNumeric(strB) Then
                            obj_Color = Color.FromArgb(CLng(strR), CLng(strG), CLng(strB))
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Write_Error("Get_Color", ex.Message)
        End Try

        Return obj_Color

    End Function
    ''' <summary>
    ''' Applies the same rules as Get_Color but only reports whether the text would be accepted.
    ''' </summary>
    Public Shared Function Check_Color(ByVal RRGGBB As String) As Boolean

        Dim strR As String = ""
        Dim strG As String = ""
        Dim strB As String = ""
        Dim Flag As Boolean = False

        Try
            If RRGGBB <> "" Then
                RRGGBB = RRGGBB.Replace("#", "")
                If RRGGBB <> "" Then
                    If RRGGBB.ToString.Length = 6 Then
                        strR = "&H" & Mid$(RRGGBB, 1, 2)
                        strG = "&H" & Mid$(RRGGBB, 3, 2)
                        strB = "&H" & Mid$(RRGGBB, 5, 2)
                        If IsNumeric(strR) And IsNumeric(strG) And IsNumeric(strB) Then
                            Flag = True
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Write_Error("Check_Color", ex.Message)
        End Try

        Return Flag

    End Function
    ''' <summary>
    ''' An empty Color returns "". ToWin32 packs the colour in blue-green-red order, and the pair
    ''' swap at the end turns the six hex digits back into "RRGGBB" without "#". Any other result
    ''' length gives "".
    ''' </summary>
    Public Shared Function Get_ColorStr(ByVal obj_Color As Color) As String

        Dim FUNC_RSTR As String = ""
        Dim Win_Color As String = ""

        If obj_Color = Nothing Then Return FUNC_RSTR

        Try

            Win_Color = ColorTranslator.ToHtml(ColorTranslator.FromHtml(ColorTranslator.ToWin32(obj_Color))).Replace("#", "")

            If Win_Color.Length = 6 Then
                FUNC_RSTR = Mid$(Win_Color, 5, 2) & Mid$(Win_Color, 3, 2) & Mid$(Win_Color, 1, 2)
            End If

        Catch ex As Exception
            Write_Error("Get_ColorStr", ex.Message)
        End Try

        Return FUNC_RSTR

    End Function
    ''' <summary>
    ''' Appends one line "timestamp,place,message" to ErrorLog.txt. Commas in the message become
    ''' full-width commas and CRLF a full-width space, so each error stays on one line with three
    ''' fields. A failure to write is ignored.
    ''' </summary>
    Public Shared Sub Write_Error(ByVal Place As String, ByVal Mes As String)

        Dim File As String = GetAssmblyDirecrtory() & "\ErrorLog.txt"
        Dim w_str As String = ""

        Try


            w_str = CStr(Now()) & "," & Place & "," & Mes.Replace(",", "，").Replace(vbCrLf, "　")

            Using errlog As System.IO.StreamWriter = New StreamWriter(File, True, enc_jis)
                errlog.WriteLine(w_str)
            End Using

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Returns True when HostName is already a dotted address, or when a lookup finds an IPv4
    ''' address for it. A blank name returns False at once.
    ''' </summary>
    Public Shared Function Get_IPAddress(ByRef HostName As String) As Boolean

        Get_IPAddress = False

        Try

            If HostName.Trim = "" Then Exit Function

            ' The second alternative matches a whole string of four dot-separated groups of one to
            ' three digits; such text is accepted as is, without any lookup.
            Dim rx As New Regex("/[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}/|^[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}$")

            If rx.IsMatch(HostName) Then
                Get_IPAddress = True
                Exit Function
            End If

            ' The first resolved IPv4 address replaces HostName. A name with no such address returns
            ' False, and a lookup failure is logged and returns False.
            Dim address As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(HostName)
            Dim ipa As System.Net.IPAddress
            For Each ipa In address.AddressList
                '最初のIPアドレスを返す.
                If ipa.AddressFamily = AddressFamily.InterNetwork Then
                    HostName = ipa.ToString
                    Get_IPAddress = True
                    Exit For
                End If
            Next

        Catch ex As Exception
            Write_Error("Get_IPAddress", ex.Message)
        End Try


    End Function

End Class
