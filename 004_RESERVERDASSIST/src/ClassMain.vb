' Runs a settings dialog for the recorder connection, or, when started with both FILE= and ID=
' arguments, turns one program row from a comma-separated Shift-JIS data file into a series of
' remote-control key requests sent to the recorder over HTTP. Main loads or creates the XML
' settings through Check_Config, reads and filters the program rows with Read_dv_Program, resolves
' the host with Get_IPAddress, probes it with Net_Check and then calls get_channel once per key.
' The shared fields RD_IP, SERVER and Auth must be set in that order before get_channel runs,
' because get_channel builds its URL from SERVER and obtains its Authorization value from
' rd_connect, which connects to RD_IP. Failures are shown in a message box and appended to
' ErrorLog.txt by Write_Error.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.IO
Imports System.Xml.Serialization
Imports System.Security
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions

''' <summary>
''' Every member is Shared, so the class serves as one process-wide holder of settings, connection
''' state and helpers rather than something to instantiate.
''' </summary>
Public Class ClassMain
    ''' <summary>
    ''' Current settings; Check_Config replaces this instance when it deserializes the file, and
    ''' Main serializes whatever it holds after the form closes with OK.
    ''' </summary>
    Public Shared cls As New ClassXml
    ''' <summary>
    ''' Value of the FILE= argument: a file name looked up in the data\epg folder.
    ''' </summary>
    Public Shared cmd_FileName As String = ""
    ''' <summary>
    ''' Value of the ID= argument, matched against the ID column of that file.
    ''' </summary>
    Public Shared cmd_ID As String = ""

    ''' <summary>
    ''' Used only by Check_Config's load path; the save paths declare their own local serializers of
    ''' the same name.
    ''' </summary>
    Private Shared serializer As XmlSerializer
    ''' <summary>
    ''' Full path of the settings file, set first thing in Main; Check_Config and both save paths
    ''' read it, so nothing that uses it may run earlier.
    ''' </summary>
    Private Shared FileName As String = ""

    ''' <summary>
    ''' Program rows from the data file, filtered in Main down to the row whose ID matches cmd_ID.
    ''' </summary>
    Public Shared dv_Program As DataView = Nothing
    Public Shared dv_UserChannel As DataView = Nothing

    ''' <summary>
    ''' Replaced with a new request on every get_channel call.
    ''' </summary>
    Private Shared webreq As HttpWebRequest
    ''' <summary>
    ''' Host copied from the settings, then rewritten to an IPv4 string by Get_IPAddress; rd_connect
    ''' parses it with IPAddress.Parse, so it must hold a dotted address by then.
    ''' </summary>
    Private Shared RD_IP As String = ""
    ''' <summary>
    ''' "host:port" text, used both as the URL authority and as the Host header.
    ''' </summary>
    Private Shared SERVER As String = ""
    ''' <summary>
    ''' Authorization value reused across get_channel calls; rd_connect has a local of the same
    ''' name, so only get_channel assigns this field.
    ''' </summary>
    Private Shared Auth As String = ""

    ''' <summary>
    ''' rd_connect assigns a fresh socket on every call, because a closed socket cannot connect
    ''' again.
    ''' </summary>
    Private Shared sock As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
    ''' <summary>
    ''' Shift-JIS is used for reading the data files, decoding raw responses and writing the error
    ''' log.
    ''' </summary>
    Private Shared enc_jis As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift-JIS")
    ''' <summary>
    ''' The hand-built request line and headers are encoded as ASCII before being sent.
    ''' </summary>
    Private Shared enc_ascii As System.Text.Encoding = System.Text.Encoding.GetEncoding("ASCII")

    <STAThread()>
    Public Shared Sub Main()
        Try
            ' For an executable named Tool.exe in C:\App this gives C:\App\Tool.config.
            FileName = GetAssmblyDirecrtory() & "\" & System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".config"
            ' Set to True by Check_Config, through its ByRef parameter, only when it had to create
            ' default settings.
            Dim FormShow_Flag As Boolean = False
            ' An argument containing "config" only suppresses the notice shown in settings-only
            ' mode; it does not change which path runs.
            Dim FormShow_Cmd As Boolean = False
            Application.EnableVisualStyles()
            Cursor.Current = Cursors.Default
            ' Created before the arguments are read; it is run at most once, in either branch.
            Dim f As New FormMain

            ' InStr matches anywhere in the argument, and Replace removes every occurrence of the
            ' key, so "FILE=a.txt" yields "a.txt".
            For Each v As String In My.Application.CommandLineArgs
                If InStr(v, "config") > 0 Then
                    FormShow_Cmd = True
                End If
                If InStr(v, "FILE=") > 0 Then
                    cmd_FileName = v.Replace("FILE=", "")
                End If
                If InStr(v, "ID=") > 0 Then
                    cmd_ID = v.Replace("ID=", "")
                End If
            Next

            ' Both values are required for the linked path; if either is missing, only the
            ' settings form is shown.
            If cmd_FileName = "" Or cmd_ID = "" Then
                If FormShow_Cmd = False Then MessageBox.Show("EpgNavi本体から連携されていないため、設定画面のみ表示します。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Check_Config(FormShow_Flag)

                'フォームを表示します。
                Application.Run(f)

                ' Settings are written only when the form closes with OK; deleting first and then
                ' opening with Create leaves no trailing bytes from an older, longer file.
                If f.DialogResult = Windows.Forms.DialogResult.OK Then
                    '設定を書き込む
                    If System.IO.File.Exists(FileName) Then
                        System.IO.File.Delete(FileName)
                    End If
                    'XmlSerializerオブジェクトを作成
                    'オブジェクトの型を指定する
                    Dim serializer As New XmlSerializer(GetType(ClassXml))
                    Using fs As New System.IO.FileStream(FileName, System.IO.FileMode.Create)
                        'シリアル化し、ファイルに保存する
                        serializer.Serialize(fs, cls)
                    End Using
                    MessageBox.Show("正常に保存されました", "保存完了", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
            Else
                'フォームを表示するか否か
                Check_Config(FormShow_Flag)

                ' In linked mode the form appears only when Check_Config has just created
                ' defaults, and then the key sequence still runs with the saved settings.
                If FormShow_Flag Then
                    'フォームを表示します。
                    Application.Run(f)

                    If f.DialogResult = Windows.Forms.DialogResult.OK Then
                        '設定を書き込む
                        If System.IO.File.Exists(FileName) Then
                            System.IO.File.Delete(FileName)
                        End If

                        'XmlSerializerオブジェクトを作成
                        'オブジェクトの型を指定する
                        Dim serializer As New XmlSerializer(GetType(ClassXml))
                        Using fs As New System.IO.FileStream(FileName, System.IO.FileMode.Create)
                            'シリアル化し、ファイルに保存する
                            serializer.Serialize(fs, cls)
                        End Using
                        MessageBox.Show("正常に保存されました", "保存完了", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    End If
                End If

                If cmd_FileName <> "" Or cmd_ID <> "" Then

                    Dim s_Path_Data_Epg As String = ""

                    ' Get_UpDir_Path goes two folders above the program folder, so with the
                    ' program in C:\A\B\C the file is looked up under C:\A\data\epg.
                    s_Path_Data_Epg = Get_UpDir_Path(GetAssmblyDirecrtory) & "\data\epg\" & cmd_FileName

                    If Not System.IO.File.Exists(s_Path_Data_Epg) Then
                        MessageBox.Show("予約情報の取得に失敗しました", "取得エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If

                    ' If reading throws, Read_dv_Program returns Nothing and the RowFilter
                    ' assignment raises, which Main's handler reports.
                    dv_Program = Read_dv_Program(s_Path_Data_Epg)
                    ' Single quotes are doubled so the ID stays one string literal in the filter
                    ' expression; for example, O'1 becomes ID = 'O''1'.
                    dv_Program.RowFilter = "ID = '" & cmd_ID.Replace("'", "''") & "'"

                    ' The rest of the sequence reads only the first matching row; no matching row
                    ' ends the run.
                    If dv_Program.Count = 0 Then
                        MessageBox.Show("番組情報の取得に失敗しました", "番組情報取得エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If

                    '録画サーバー接続情報がアクティブになっているもの
                    RD_IP = cls.RD_IP
                    ' Get_IPAddress rewrites RD_IP ByRef to the first resolved IPv4 address. rd_connect
                    ' needs this because it builds its endpoint with IPAddress.Parse.
                    If Get_IPAddress(RD_IP) = False Then
                        MessageBox.Show("IPアドレス(ホスト名)が不正です", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If

                    ' Built from the resolved address, so later requests go to the IP rather than
                    ' the configured host name.
                    SERVER = RD_IP & ":" & cls.RD_Port.ToString

                    ' Net_Check treats both 200 and 401 as reachable and waits up to 60000 ms; any
                    ' other result skips every key request without a message.
                    If Net_Check("http://" & RD_IP & ":" & cls.RD_Port.ToString & "/", 60000) Then

                        'トップメニュー
                        get_channel("/remote/remote.htm?key=6D")
                        ' Each key is sent only after the previous request has returned, followed
                        ' by a fixed pause: 6000 ms after the first two keys, 500 ms after the
                        ' later ones.
                        Threading.Thread.Sleep(6000)

                        'ガイド（緑）
                        get_channel("/remote/remote.htm?key=53")
                        Threading.Thread.Sleep(6000)

                        '検索
                        get_channel("/remote/remote.htm?key=45")
                        Threading.Thread.Sleep(500)

                        '終了
                        get_channel("/remote/remote.htm?key=44")
                        Threading.Thread.Sleep(500)

                        ' Whole days between the base day and the program's DATA_DATE; zero or a
                        ' negative value sends no CH+ key.
                        Dim c0_Limit As Integer = 0 'CH+ のクリック可能回数
                        ' Signed count of broadcast-time presses: positive values send key C4 and
                        ' negative values send key CC, once per unit.
                        Dim c4_Limit As Integer = 0 '放送日 の１クリックで動く時間

                        ' Hour 0 is the last hour of the 22:00-24:00 band.
                        Select Case Now.Hour
                            ' The cases cover every hour from 0 to 23, so both counts are always
                            ' computed from one of the six blocks.
                            Case 22, 23, 0
                                ' From 22:00 the base day is the next one, which has begun by 00:00.
                                c0_Limit = DateDiff(DateInterval.Day, Now.AddHours(2).Date, DateSerial(dv_Program.Item(0).Row("DATA_DATE_Y"), dv_Program.Item(0).Row("DATA_DATE_M"), dv_Program.Item(0).Row("DATA_DATE_D")))
                                ' Start-hour bands are 01-04, 05-09, 10-13, 14-17, 18-21 and
                                ' 22-24. In every block below, c4_Limit is the program's band
                                ' index minus the current hour's band index minus one, with 22 to
                                ' 0 o'clock counted as the band before the next day's 01-04. For
                                ' example, at 11:00 a start of 19:xx gives 1. A start hour of 00
                                ' matches no case and leaves c4_Limit at 0.
                                Select Case Mid(dv_Program.Item(0).Row("START_TIME"), 1, 2)
                                    Case "01", "02", "03", "04"         '---------
                                        c4_Limit = 0
                                    Case "05", "06", "07", "08", "09"   '05:00-10:00
                                        c4_Limit = 1
                                    Case "10", "11", "12", "13"   '10:00-14:00
                                        c4_Limit = 2
                                    Case "14", "15", "16", "17"   '14:00-18:00
                                        c4_Limit = 3
                                    Case "18", "19", "20", "21"   '18:00-22:00
                                        c4_Limit = 4
                                    Case "22", "23", "24"         '22:00-24:00
                                        c4_Limit = 5
                                End Select
                            Case 1, 2, 3, 4
                                ' AddDays(0) leaves today's date, so a program dated three days
                                ' ahead gives c0_Limit = 3.
                                c0_Limit = DateDiff(DateInterval.Day, Now.AddDays(0).Date, DateSerial(dv_Program.Item(0).Row("DATA_DATE_Y"), dv_Program.Item(0).Row("DATA_DATE_M"), dv_Program.Item(0).Row("DATA_DATE_D")))
                                Select Case Mid(dv_Program.Item(0).Row("START_TIME"), 1, 2)
                                    Case "01", "02", "03", "04"         '---------
                                        c4_Limit = -1
                                    Case "05", "06", "07", "08", "09"   '05:00-10:00
                                        c4_Limit = 0
                                    Case "10", "11", "12", "13"   '10:00-14:00
                                        c4_Limit = 1
                                    Case "14", "15", "16", "17"   '14:00-18:00
                                        c4_Limit = 2
                                    Case "18", "19", "20", "21"   '18:00-22:00
                                        c4_Limit = 3
                                    Case "22", "23", "24"         '22:00-24:00
                                        c4_Limit = 4
                                End Select
                            Case 5, 6, 7, 8, 9
                                c0_Limit = DateDiff(DateInterval.Day, Now.AddDays(0).Date, DateSerial(dv_Program.Item(0).Row("DATA_DATE_Y"), dv_Program.Item(0).Row("DATA_DATE_M"), dv_Program.Item(0).Row("DATA_DATE_D")))
                                Select Case Mid(dv_Program.Item(0).Row("START_TIME"), 1, 2)
                                    Case "01", "02", "03", "04"         '---------
                                        c4_Limit = -2
                                    Case "05", "06", "07", "08", "09"   '05:00-10:00
                                        c4_Limit = -1
                                    Case "10", "11", "12", "13"   '10:00-14:00
                                        c4_Limit = 0
                                    Case "14", "15", "16", "17"   '14:00-18:00
                                        c4_Limit = 1
                                    Case "18", "19", "20", "21"   '18:00-22:00
                                        c4_Limit = 2
                                    Case "22", "23", "24"         '22:00-24:00
                                        c4_Limit = 3
                                End Select
                            Case 10, 11, 12, 13
                                c0_Limit = DateDiff(DateInterval.Day, Now.AddDays(0).Date, DateSerial(dv_Program.Item(0).Row("DATA_DATE_Y"), dv_Program.Item(0).Row("DATA_DATE_M"), dv_Program.Item(0).Row("DATA_DATE_D")))
                                Select Case Mid(dv_Program.Item(0).Row("START_TIME"), 1, 2)
                                    Case "01", "02", "03", "04"         '---------
                                        c4_Limit = -3
                                    Case "05", "06", "07", "08", "09"   '05:00-10:00
                                        c4_Limit = -2
                                    Case "10", "11", "12", "13"   '10:00-14:00
                                        c4_Limit = -1
                                    Case "14", "15", "16", "17"   '14:00-18:00
                                        c4_Limit = 0
                                    Case "18", "19", "20", "21"   '18:00-22:00
                                        c4_Limit = 1
                                    Case "22", "23", "24"         '22:00-24:00
                                        c4_Limit = 2
                                End Select
                            Case 14, 15, 16, 17
                                c0_Limit = DateDiff(DateInterval.Day, Now.AddDays(0).Date, DateSerial(dv_Program.Item(0).Row("DATA_DATE_Y"), dv_Program.Item(0).Row("DATA_DATE_M"), dv_Program.Item(0).Row("DATA_DATE_D")))
                                Select Case Mid(dv_Program.Item(0).Row("START_TIME"), 1, 2)
                                    Case "01", "02", "03", "04"         '---------
                                        c4_Limit = -4
                                    Case "05", "06", "07", "08", "09"   '05:00-10:00
                                        c4_Limit = -3
                                    Case "10", "11", "12", "13"   '10:00-14:00
                                        c4_Limit = -2
                                    Case "14", "15", "16", "17"   '14:00-18:00
                                        c4_Limit = -1
                                    Case "18", "19", "20", "21"   '18:00-22:00
                                        c4_Limit = 0
                                    Case "22", "23", "24"         '22:00-24:00
                                        c4_Limit = 1
                                End Select
                            Case 18, 19, 20, 21
                                c0_Limit = DateDiff(DateInterval.Day, Now.AddDays(0).Date, DateSerial(dv_Program.Item(0).Row("DATA_DATE_Y"), dv_Program.Item(0).Row("DATA_DATE_M"), dv_Program.Item(0).Row("DATA_DATE_D")))
                                Select Case Mid(dv_Program.Item(0).Row("START_TIME"), 1, 2)
                                    Case "01", "02", "03", "04"         '---------
                                        c4_Limit = -5
                                    Case "05", "06", "07", "08", "09"   '05:00-10:00
                                        c4_Limit = -4
                                    Case "10", "11", "12", "13"   '10:00-14:00
                                        c4_Limit = -3
                                    Case "14", "15", "16", "17"   '14:00-18:00
                                        c4_Limit = -2
                                    Case "18", "19", "20", "21"   '18:00-22:00
                                        c4_Limit = -1
                                    Case "22", "23", "24"         '22:00-24:00
                                        c4_Limit = 0
                                End Select

                        End Select

                        ' At most seven CH+ presses are sent, however far ahead the program date
                        ' is.
                        If c0_Limit > 7 Then c0_Limit = 7

                        If c0_Limit > 0 Then
                            For c0_cnt As Integer = 1 To c0_Limit
                                'CH+
                                get_channel("/remote/remote.htm?key=C0")
                                Threading.Thread.Sleep(500)
                            Next
                        End If

                        ' For example, c4_Limit = -2 sends key CC twice, with a 500 ms pause after
                        ' each press.
                        If c4_Limit > 0 Then
                            For c4_cnt As Integer = 1 To c4_Limit
                                '放送日
                                get_channel("/remote/remote.htm?key=C4")
                                Threading.Thread.Sleep(500)
                            Next
                        ElseIf c4_Limit < 0 Then
                            For c4_cnt As Integer = 1 To System.Math.Abs(c4_Limit)
                                '放送日
                                get_channel("/remote/remote.htm?key=CC")
                                Threading.Thread.Sleep(500)
                            Next
                        End If

                        '終了
                        get_channel("/remote/remote.htm?key=44")


                    End If

                End If

            End If

        Catch ex As Exception
            ' Any exception from the steps above ends the run here after being shown and logged;
            ' exceptions that get_channel catches itself do not reach this handler, so the
            ' sequence carries on with the next key.
            MessageBox.Show(ex.Message, "例外エラー発生(Main)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ClassMain.Write_Error("Main", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads cls from the settings file. A file that fails to deserialize is deleted, and the
    ''' method calls itself with the caller's flag, which writes defaults and sets the flag.
    ''' </summary>
    Private Shared Sub Check_Config(ByRef FormShow_Flag As Boolean)
        Try
            If System.IO.File.Exists(FileName) Then
                Try
                    ' The file's existence has just been checked, so OpenOrCreate opens the
                    ' existing file here.
                    Using fs As New System.IO.FileStream(FileName, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.ReadWrite)
                        serializer = New XmlSerializer(GetType(ClassXml))
                        ' Deserialize returns Object, and the assignment converts it to ClassXml
                        ' implicitly.
                        cls = serializer.Deserialize(fs)
                    End Using
                Catch ex As Exception
                    ' Once the file is deleted, the recursive call takes the Else branch, writes
                    ' defaults and sets the caller's flag through the same ByRef parameter.
                    System.IO.File.Delete(FileName)
                    MessageBox.Show("データに不整合が見つかったため初期化しました。", "データエラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

                    Check_Config(FormShow_Flag)
                End Try
            Else
                ' Defaults written to a new settings file; user name and password start empty.
                cls.RD_IP = "192.168.1.15"
                cls.RD_Port = 80
                cls.RD_UserName = ""
                cls.RD_Password = ""
                Dim serializer As New XmlSerializer(GetType(ClassXml))
                Using fs As New System.IO.FileStream(FileName, System.IO.FileMode.Create)
                    'シリアル化し、ファイルに保存する
                    serializer.Serialize(fs, cls)
                End Using
                ' This clears the local serializer declared just above, not the shared field.
                serializer = Nothing
                MessageBox.Show("最初に設定を行ってください。", "設定が見つかりませんでした", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                FormShow_Flag = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(Check_Config)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ClassMain.Write_Error("Check_Config", ex.Message)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Returns the folder that holds the running application; the settings file, the error log and
    ''' the data path are all derived from it.
    ''' </summary>
    Public Shared Function GetAssmblyDirecrtory() As String
        Dim ret As String
        'ディレクトリ名[path]を取得する
        ret = My.Application.Info.DirectoryPath.ToString()

        Return ret
    End Function

    ''' <summary>
    ''' Applies Path.GetDirectoryName twice, so C:\A\B\C gives C:\A; if either call throws, the
    ''' message is shown and the result stays empty.
    ''' </summary>
    Public Shared Function Get_UpDir_Path(ByVal Path As String) As String
        Get_UpDir_Path = ""
        Try
            Dim d_path As String = ""
            d_path = IO.Path.GetDirectoryName(Path)
            Get_UpDir_Path = IO.Path.GetDirectoryName(d_path)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(Get_UpDir_Path)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Function

    ''' <summary>
    ''' Builds 21 string columns, prefixes each line of the file with the file's own name so that
    ''' the line's fields start at the ID column, and returns a view over all rows; a missing file
    ''' or any error returns Nothing.
    ''' </summary>
    Public Shared Function Read_dv_Program(ByVal Path_Data_Epg As String) As DataView
        Dim dt As New DataTable
        Read_dv_Program = Nothing
        Try
            dt.Columns.Add(New DataColumn("FILE_NAME", GetType(String)))
            dt.Columns.Add(New DataColumn("ID", GetType(String)))
            dt.Columns.Add(New DataColumn("CHANNEL_FILENAME", GetType(String)))
            dt.Columns.Add(New DataColumn("CHANNEL_CODE", GetType(String)))
            dt.Columns.Add(New DataColumn("DATA_DATE_Y", GetType(String)))
            dt.Columns.Add(New DataColumn("DATA_DATE_M", GetType(String)))
            dt.Columns.Add(New DataColumn("DATA_DATE_D", GetType(String)))
            dt.Columns.Add(New DataColumn("START_TIME", GetType(String)))
            dt.Columns.Add(New DataColumn("END_TIME", GetType(String)))
            dt.Columns.Add(New DataColumn("TITLE", GetType(String)))
            dt.Columns.Add(New DataColumn("SUB_TITLE", GetType(String)))
            dt.Columns.Add(New DataColumn("DETAIL", GetType(String)))
            dt.Columns.Add(New DataColumn("GENRE", GetType(String)))
            dt.Columns.Add(New DataColumn("GENRE_SUB", GetType(String)))
            dt.Columns.Add(New DataColumn("ENCHO_FLAG", GetType(String)))
            dt.Columns.Add(New DataColumn("ICON_NEWENDREP", GetType(String)))
            dt.Columns.Add(New DataColumn("ICON_OTHER", GetType(String)))
            dt.Columns.Add(New DataColumn("URL", GetType(String)))
            dt.Columns.Add(New DataColumn("IEPG_URL", GetType(String)))
            dt.Columns.Add(New DataColumn("G_CODE", GetType(String)))
            dt.Columns.Add(New DataColumn("MEMO", GetType(String)))

            If System.IO.File.Exists(Path_Data_Epg) Then
                Using oFs1 As New System.IO.FileStream(Path_Data_Epg, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Read)
                    Using oReader As New System.IO.StreamReader(oFs1, enc_jis)
                        While oReader.EndOfStream = False
                            ' Fields are split on every comma with no quoting, so a comma inside a
                            ' title shifts every later field.
                            Dim ai_Data_Epg() As String = (System.IO.Path.GetFileName(Path_Data_Epg) & "," & oReader.ReadLine).Split(",")
                            Dim dr As DataRow = dt.NewRow
                            ' More than 21 values after prefixing makes this assignment throw,
                            ' which ends the read with Nothing; fewer values leave the remaining
                            ' columns unset.
                            dr.ItemArray = ai_Data_Epg
                            dt.Rows.Add(dr)
                        End While
                    End Using
                End Using

                Read_dv_Program = New DataView(dt)

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(Read_dv_Program)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ClassMain.Write_Error("Read_dv_Program", ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Reads a comma-separated Shift-JIS channel list into nine columns; SORT is typed Integer, so
    ''' a first field that cannot be converted throws and the function returns Nothing.
    ''' </summary>
    Public Shared Function Read_dv_UserChannel(ByVal Path_User_Channel As String) As DataView
        Dim dt As New DataTable
        Read_dv_UserChannel = Nothing
        Try
            dt.Columns.Add(New DataColumn("SORT", GetType(Integer)))
            dt.Columns.Add(New DataColumn("AREA_FILENAME", GetType(String)))
            dt.Columns.Add(New DataColumn("AREA_CODE", GetType(String)))
            dt.Columns.Add(New DataColumn("CHANNEL_FILENAME", GetType(String)))
            dt.Columns.Add(New DataColumn("CHANNEL_CODE", GetType(String)))
            dt.Columns.Add(New DataColumn("CHANNEL_NUM", GetType(String)))
            dt.Columns.Add(New DataColumn("CHANNEL_NAME", GetType(String)))
            dt.Columns.Add(New DataColumn("REMOCON_CODE", GetType(String)))
            dt.Columns.Add(New DataColumn("URL", GetType(String)))
            ' The file's existence is not checked here, unlike in Read_dv_Program.
            Using oFs1 As New System.IO.FileStream(Path_User_Channel, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Read)
                Using oReader As New System.IO.StreamReader(oFs1, ClassMain.enc_jis)
                    While oReader.EndOfStream = False
                        Dim ai_Data_Epg() As String = (oReader.ReadLine).Split(",")
                        Dim dr As DataRow = dt.NewRow
                        dr.ItemArray = ai_Data_Epg
                        dt.Rows.Add(dr)
                    End While
                End Using
            End Using

            Read_dv_UserChannel = New DataView(dt)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(Read_dv_UserChannel)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ClassMain.Write_Error("Read_dv_UserChannel", ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Sends an unauthenticated GET for path over a raw socket, reads the whole reply and builds an
    ''' Authorization value from any challenge in it; it returns an empty string when no challenge
    ''' line is found or on any error.
    ''' </summary>
    Public Shared Function rd_connect(ByVal path As String) As String
        Dim res As String = ""
        Dim Auth As String = ""
        Try
            'リクエストの発行
            Dim req As String = "GET " & path & " HTTP/1.1" & vbCrLf & _
                             "Host: " & SERVER & vbCrLf & _
                             "Connection: Close" & vbCrLf & _
                             vbCrLf
            Dim data As Byte() = enc_ascii.GetBytes(req)

            'ソケットの用意と接続
            Dim iep As New IPEndPoint(System.Net.IPAddress.Parse(RD_IP), cls.RD_Port)
            ' The request asks the server to close the connection, so the receive loop can read
            ' until end of stream.
            sock = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            sock.Connect(iep)

            'ソケットをデータの送信に使用
            sock.Send(data, data.Length, SocketFlags.None)

            'レスポンスを受信
            Dim buf(255) As Byte
            Dim len As Integer
            Do
                ' Receive blocks until data arrives; a return of 0 means the server has closed the
                ' connection, which ends the loop.
                len = sock.Receive(buf, buf.Length, SocketFlags.None)
                If len = 0 Then
                    Exit Do
                End If
                ' Each 256-byte chunk is decoded on its own and appended to the reply text.
                res = res & enc_jis.GetString(buf, 0, len)
            Loop

            'ソケットを閉じる
            sock.Shutdown(SocketShutdown.Both)
            sock.Close()

            Dim realm As String = ""
            Dim algorithm As String = ""
            Dim qop As String = ""
            Dim nonce As String = ""
            Dim nc As String = ""
            Dim cnonce As String = ""
            Dim response As String = ""

            Dim ss As String = ""
            Dim ah0 As String
            Dim ah1 As String = ""
            Dim ah2 As String = ""
            Dim ah3 As String = ""

            ' Every line of the reply, body included, is scanned; when several lines match, the
            ' last one decides the returned value.
            For Each ah0 In Split(res, vbCrLf)
                ' InStr returns a position, and Or on the two integers is nonzero when either word
                ' appears, which If treats as True.
                If InStr(ah0.ToString, "Authorization") Or InStr(ah0.ToString, "Authenticate") Then
                    If InStr(ah0.ToString, "Digest") Then
                        ' The four quoted values must appear in the order realm, algorithm, qop,
                        ' nonce on one line; if they do not, the fields keep their empty starting
                        ' values and the hashes below use them.
                        Dim r As Regex = New Regex(".*realm=""(?<1>[^""]*)"".*algorithm=""(?<2>[^""]*)"".*qop=""(?<3>[^""]*)"".*nonce=""(?<4>[^""]*)""", RegexOptions.Compiled)
                        Dim m As Match = r.Match(ah0)
                        If m.Success Then
                            realm = m.Groups("1").Value
                            algorithm = m.Groups("2").Value
                            qop = m.Groups("3").Value
                            nonce = m.Groups("4").Value
                            ' The nonce count and client nonce are fixed strings, so every request
                            ' built here carries the same two values.
                            nc = "00000010"
                            cnonce = "e79e26e0d17c978d"
                        End If
                        ss = String.Concat(cls.RD_UserName, ":", realm, ":", cls.RD_Password)
                        ah1 = String.Concat("GET:", path)
                        ' response = MD5(MD5(user:realm:password):nonce:nc:cnonce:qop:MD5("GET:" +
                        ' path)), each hash taken as a lowercase hex string.
                        ah2 = String.Concat(MD5_Hash(ss), ":", nonce, ":", nc, ":", cnonce, ":", qop, ":", MD5_Hash(ah1))
                        ah3 = MD5_Hash(ah2)
                        ' The value ends with CRLF and names the path, so it matches only a
                        ' request for that same path.
                        Auth = String.Concat("Digest username=""", cls.RD_UserName, """, realm=""", realm, """, qop=""", qop, """, algorithm=""", algorithm, """, uri=""", path, """, nonce=""", nonce, """ , nc=", nc, ", cnonce=""", cnonce, """, response=""", ah3, """" & vbCrLf)
                    ElseIf InStr(ah0.ToString, "Basic") Then
                        ' For user a and password b, the Shift-JIS bytes of "a:b" encode to
                        ' "YTpi".
                        Auth = String.Concat("Basic ", base64cnv(cls.RD_UserName & ":" & cls.RD_Password) & vbCrLf)
                    Else
                        Auth = ""
                    End If
                End If
            Next

        Catch ex As Exception
            ' Closes the shared socket if the failure happened after it was opened.
            If sock IsNot Nothing Then sock.Close()
            MessageBox.Show(ex.Message, "例外エラー発生(rd_connect)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ClassMain.Write_Error("rd_connect", ex.Message)
        End Try

        Return Auth
    End Function

    ''' <summary>
    ''' Requests one remote-key path with redirects disabled, attaches the Authorization value if
    ''' there is one, and closes the response without reading it; an error response such as 401
    ''' raises a WebException, which is shown and logged so that Main can continue.
    ''' </summary>
    Private Shared Sub get_channel(ByVal path As String)

        Try
            Dim res As String = ""
            ' Create returns a WebRequest, which is converted implicitly to HttpWebRequest for the
            ' shared field.
            webreq = System.Net.HttpWebRequest.Create("http://" & SERVER & path)
            webreq.Method = "GET"
            webreq.AllowAutoRedirect = False
            webreq.KeepAlive = True
            webreq.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows XP)"
            webreq.Referer = "http://" & SERVER & "/"

            ' A Basic value is fetched once per run by an unauthenticated probe and then sent
            ' unchanged with every later key. A Digest value names its path and nonce, so each
            ' key probes again, as does an empty result.
            If Auth = "" OrElse Auth.StartsWith("Digest") Then Auth = rd_connect(path)

            If Auth <> "" Then webreq.Headers.Add(HttpRequestHeader.Authorization, Auth)

            ' Disposing the response and its stream releases the connection; the body is never
            ' read.
            Using webres As System.Net.HttpWebResponse = webreq.GetResponse
                Using resstream As System.IO.Stream = webres.GetResponseStream
                End Using
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(get_channel)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ClassMain.Write_Error("get_channel", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns capture group 1 of the last match of strPattern in strTag, ignoring case; for "a1b2"
    ''' and "(\d)" it returns "2", and no match or an invalid pattern returns an empty string.
    ''' </summary>
    Private Shared Function Extension(ByVal strTag As String, ByVal strPattern As String) As String
        Dim Ret As String = ""
        Try
            Ret = ""
            Dim regex As New Regex(strPattern, RegexOptions.IgnoreCase _
                                Or RegexOptions.Compiled)
            Dim match As Match = regex.Match(strTag)
            While match.Success
                Ret = match.Groups(1).Value
                match = match.NextMatch()
            End While
        Catch ex As Exception
        End Try
        Return Ret
    End Function

    ''' <summary>
    ''' Encodes the Shift-JIS bytes of str as Base64; Basic credentials are built this way.
    ''' </summary>
    Private Shared Function base64cnv(ByVal str As String) As String
        Dim bits As Byte() = System.Text.Encoding.GetEncoding("shift_jis").GetBytes(str)
        Dim shift_str As String = System.Convert.ToBase64String(bits)
        Return shift_str
    End Function

    Private Shared Function MD5_Hash(ByVal instr As String) As String
        ' Step #1: MD5 encode the string
        Dim my_md5 As New MD5CryptoServiceProvider
        ' ASCII encoding turns each non-ASCII character into '?' before hashing, so Digest hashes
        ' use different bytes than the Shift-JIS Basic value.
        Dim hash_bytes() As Byte = my_md5.ComputeHash(System.Text.Encoding.ASCII.GetBytes(instr))

        ' Step #2: Convert the encoded bytes to a lowercase hex string
        Dim hash_str As New System.Text.StringBuilder
        For Each b As Byte In hash_bytes
            hash_str.Append(b.ToString("x2"))
        Next
        Return hash_str.ToString
    End Function

    ''' <summary>
    ''' Returns True only when the server answers 200 or 401, whether the answer arrives as a normal
    ''' response or as a protocol-error WebException; timeouts, other statuses and connection
    ''' failures return False, with PingTimeOut in milliseconds.
    ''' </summary>
    Private Shared Function Net_Check(ByVal HostUrl As String, ByVal PingTimeOut As Integer) As Boolean
        Net_Check = False
        'Webリクエストの作成(相手のURLで生成)
        Dim req As System.Net.HttpWebRequest = _
            CType(WebRequest.Create(HostUrl), HttpWebRequest)

        'タイムアウト時間をセット
        req.Timeout = PingTimeOut

        'Webレスポンス
        Dim res As System.Net.HttpWebResponse = Nothing

        ' WebRequest.Create runs before this Try, so a malformed URL raises to the caller instead
        ' of returning False.
        Try
            'サーバーからの応答を受信するためのWebResponseを取得
            res = CType(req.GetResponse(), HttpWebResponse)

            'リクエストを中止する
            req.Abort()

            'ステータスコードを確認　OK（200）または認証要求（401）なら接続可能
            If res.StatusCode = System.Net.HttpStatusCode.OK _
            Or res.StatusCode = System.Net.HttpStatusCode.Unauthorized Then
                Net_Check = True
            End If

            '閉じる
            res.GetResponseStream().Close()

        Catch ex As System.Net.WebException
            ' For a protocol error the status is read from the response attached to the exception,
            ' which is then closed.
            If ex.Status = System.Net.WebExceptionStatus.ProtocolError Then
                'プロトコルエラーの時
                Dim r As System.Net.HttpWebResponse = _
                    DirectCast(ex.Response, System.Net.HttpWebResponse)
                If r.StatusCode = System.Net.HttpStatusCode.OK _
                Or r.StatusCode = System.Net.HttpStatusCode.Unauthorized Then
                    Net_Check = True
                End If
                r.Close()
            End If
        Finally
            ' Closes the normal response even when the status check has already returned False.
            If Not res Is Nothing Then
                res.Close()
                res = Nothing
            End If
            If Not req Is Nothing Then
                req = Nothing
            End If
        End Try

    End Function

    ''' <summary>
    ''' Appends one "time,place,message" line to ErrorLog.txt beside the program; any failure to
    ''' write is ignored, so logging never raises.
    ''' </summary>
    Public Shared Sub Write_Error(ByVal Place As String, ByVal Mes As String)
        Dim Path As String = GetAssmblyDirecrtory() & "\ErrorLog.txt"
        Dim s_Line As String = ""
        Try
            ' Commas in the message become full-width commas and CRLF pairs become full-width
            ' spaces, so each entry stays on one line with three comma-separated fields; Place is
            ' written as given.
            s_Line = Now & "," & Place & "," & Mes.Replace(",", "，").Replace(vbCrLf, "　")
            Using outputFile As New StreamWriter(Path, True, enc_jis)
                outputFile.WriteLine(s_Line)
            End Using
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns False for a blank name. A dotted quad is accepted without range checks and left as
    ''' it is. Any other name is resolved and replaced ByRef by the first IPv4 address. No such
    ''' address or a lookup error gives False, which is logged but not shown.
    ''' </summary>
    Public Shared Function Get_IPAddress(ByRef HostName As String) As Boolean
        Get_IPAddress = False
        Try
            If HostName.Trim = "" Then
                Exit Function
            End If
            ' The first alternative only matches a dotted quad between slashes, so any name
            ' containing such text is also accepted unchanged.
            Dim r As New Regex("/[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}/|^[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}$")
            If r.IsMatch(HostName) Then
                Get_IPAddress = True
                Exit Function
            End If

            ' An unknown host makes GetHostEntry throw, which the handler logs before returning
            ' False.
            Dim hostEnt As IPHostEntry = System.Net.Dns.GetHostEntry(HostName)

            For Each ipAddr As IPAddress In hostEnt.AddressList
                If ipAddr.AddressFamily = AddressFamily.InterNetwork Then
                    HostName = ipAddr.ToString
                    Get_IPAddress = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            Write_Error("Get_IPAddress", ex.Message)
        End Try

    End Function

End Class
