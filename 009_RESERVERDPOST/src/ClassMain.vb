' Runs a single-instance Windows Forms tool that either shows a settings form and saves its values
' as XML beside the executable, or, when started with FILE= and ID= arguments, prepares a
' reservation form for one program entry. In the second path Main loads settings through
' Check_Config and may overlay connection fields from a second XML file under plugin\get_rec. It
' then reads three comma-separated Shift-JIS sources into DataViews with Read_dv_Program,
' Read_dv_Reserved and Read_dv_UserChannel. It filters those views by the program ID, channel code
' and times, turns guide times into DateTime values with the configured adjustments, and fills
' FormMain before running it. cls_Config and the views are shared state, so Check_Config must run
' before anything reads cls_Config.
Imports System.IO
Imports System.Text
Imports System.Xml.Serialization
Imports System.Threading

Class ClassMain

    ''' <summary>
    ''' Shared XmlSerializer for ClassConfig. It is assigned again before each read, both for the
    ''' main settings file and for the plugin file.
    ''' </summary>
    Private Shared serializer As XmlSerializer
    ''' <summary>
    ''' Holds the named mutex for the life of the process. Keeping it in a shared field keeps the
    ''' object referenced while the forms run.
    ''' </summary>
    Private Shared _mutex As Mutex
    ''' <summary>
    ''' Shift-JIS is used to read every data file and to write the error log, so all of them share
    ''' one byte encoding.
    ''' </summary>
    Shared enc_jis As Encoding = System.Text.Encoding.GetEncoding("Shift-JIS")

    ''' <summary>
    ''' Current settings. Check_Config replaces this reference with a freshly deserialized object,
    ''' so any reference taken before that call points to the discarded instance. Main serializes it
    ''' back to FileName after the settings form returns OK.
    ''' </summary>
    Public Shared cls_Config As New ClassConfig
    ''' <summary>
    ''' Receives the whole plugin settings file, but Main copies only six connection fields from it
    ''' into cls_Config.
    ''' </summary>
    Public Shared cls_GetRd_Config As New ClassConfig

    ''' <summary>
    ''' Path of the settings file. It is set at the start of Main, and Check_Config and both save
    ''' blocks depend on it being set first.
    ''' </summary>
    Private Shared FileName As String = ""
    Private Shared dv_Program As DataView = Nothing
    Private Shared dv_Reserved As DataView = Nothing
    Private Shared dv_UserChannel As DataView = Nothing


    ''' <summary>
    ''' Filled from the command line. Main takes the reservation path only when both this and cmd_ID
    ''' are non-empty.
    ''' </summary>
    Public Shared cmd_FileName As String = ""
    Public Shared cmd_ID As String = ""

    <STAThread()> _
    Shared Sub Main()
        Try
            ' For example, an executable at C:\App\Tool\tool.exe gives C:\App\Tool\tool.config;
            ' GetFileNameWithoutExtension drops ".exe".
            FileName = GetAssmblyDirecrtory() & "\" & Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".config"
            '-----------------------------------
            Dim str_Message As String = ""
            Dim FormShowFlag As Boolean = False
            Dim FormMain_Flag As Boolean = False
            Dim createdNew As Boolean
            '-----------------------------------
            '-----------------------------------
            Application.EnableVisualStyles()
            Cursor.Current = Cursors.Default
            '-------------------
            '多重起動のデータ
            '-------------------
            _mutex = New Mutex(True, "RESERVE_RD_POST", createdNew)
            ' With initiallyOwned True, the first instance owns the mutex named RESERVE_RD_POST.
            ' Any later instance gets createdNew False and returns here, before it reads or writes
            ' any file.
            If Not createdNew Then
                MessageBox.Show(
                    "多重起動はできません。",
                    "確認",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Exclamation,
                    MessageBoxDefaultButton.Button1)
                Return
            End If
            ' Created before the argument loop so that both branches can run the same form
            ' instance.
            Dim Config As New FormConfig
            '-----------------------------------
            For Each ArgText As String In My.Application.CommandLineArgs
                ' InStr matches anywhere in the argument, and Replace removes every occurrence of
                ' the prefix. "FILE=abc.dat" yields "abc.dat", and any argument containing
                ' "config" sets the flag.
                If InStr(ArgText, "config") > 0 Then
                    FormMain_Flag = True
                End If
                If InStr(ArgText, "FILE=") > 0 Then
                    cmd_FileName = ArgText.Replace("FILE=", "")
                End If
                If InStr(ArgText, "ID=") > 0 Then
                    cmd_ID = ArgText.Replace("ID=", "")
                End If
            Next
            '-----------------------------------
            If cmd_FileName = "" Or cmd_ID = "" Then
                ' The flag only suppresses this notice. The settings form is shown in this branch
                ' either way.
                If FormMain_Flag = False Then
                    MessageBox.Show(
                    "EpgNavi本体から連携されていないため、設定画面のみ表示します。",
                    "確認",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Information,
                    MessageBoxDefaultButton.Button1)
                End If
                '-----------------------------------
                Check_Config(FormShowFlag)
                '-----------------------------------
                Application.Run(Config)
                '-----------------------------------
                If Config.DialogResult = DialogResult.OK Then
                    ' The file is rewritten from cls_Config only on OK. On any other result the
                    ' file keeps whatever Check_Config loaded or created.
                    If File.Exists(FileName) Then
                        File.Delete(FileName)
                    End If
                    Dim serializer2 As New XmlSerializer(GetType(ClassConfig))
                    '設定ファイルを開く
                    Using stream As New FileStream(FileName, FileMode.Create)
                        'シリアル化しファイルに保存
                        serializer2.Serialize(stream, cls_Config)
                        'ファイルを閉じる
                    End Using
                    MessageBox.Show(
                    "正常に保存されました",
                    "保存完了",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Information,
                    MessageBoxDefaultButton.Button1)
                End If
                ' In the settings-only path nothing else is read, and Main returns right after
                ' disposing the form.
                Config.Dispose()
                '=============================================================
                Return
            Else
                '-----------------------------------
                Check_Config(FormShowFlag)
                '-----------------------------------
                If FormShowFlag Then
                    ' The settings form appears first only when Check_Config set the flag, meaning
                    ' no settings file existed or it was recreated. The reservation continues
                    ' afterwards whatever DialogResult the form returned.
                    Application.Run(Config)
                    If Config.DialogResult = DialogResult.OK Then
                        If File.Exists(FileName) Then
                            File.Delete(FileName)
                        End If
                        Dim serializer2 As New XmlSerializer(GetType(ClassConfig))
                        '設定ファイルを開く
                        Using stream As New FileStream(FileName, FileMode.Create)
                            'シリアル化しファイルに保存
                            serializer2.Serialize(stream, cls_Config)
                            'ファイルを閉じる
                        End Using
                        MessageBox.Show(
                        "正常に保存されました",
                        "保存完了",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Information,
                        MessageBoxDefaultButton.Button1)
                    End If
                End If

                'ConfigFormのdisposeは予約登録後に行う事
                Dim fMain As New FormMain

                Dim Path_Data_Epg As String = ""
                Dim Path_Data_Reserve As String = ""
                Dim Path_User_Channel As String = ""
                Dim Path_RD_Config As String = ""

                ' Get_UpDir_Path goes two directories up. With the executable in
                ' C:\App\plugin\tool, the program file is C:\App\data\epg\ followed by the FILE=
                ' value.
                Path_Data_Epg = Get_UpDir_Path(GetAssmblyDirecrtory) & "\data\epg\" & cmd_FileName
                Path_Data_Reserve = Get_UpDir_Path(GetAssmblyDirecrtory) & "\data\rec\"

                Path_User_Channel = Get_UpDir_Path(GetAssmblyDirecrtory) & "\user_channel.dat"

                ' An empty RD_Config keeps the connection fields already in cls_Config. Otherwise
                ' they are overwritten from the named plugin file when it exists, and a missing
                ' plugin file leaves them unchanged without a message.
                If cls_Config.RD_Config = "" Then
                Else
                    Path_RD_Config = Get_UpDir_Path(GetAssmblyDirecrtory) & "\plugin\get_rec\" & cls_Config.RD_Config & ".config"
                    If File.Exists(Path_RD_Config) = True Then
                        Using stream As New FileStream(Path_RD_Config, FileMode.Open, FileAccess.Read)
                            '逆シリアル化して読み込み
                            serializer = New XmlSerializer(GetType(ClassConfig))
                            ' The object is deserialized as a full ClassConfig, but only the six
                            ' fields below are copied. The rest of the plugin file's settings have
                            ' no effect here.
                            cls_GetRd_Config = CType(serializer.Deserialize(stream), ClassConfig)
                            cls_Config.RD_IP = cls_GetRd_Config.RD_IP
                            cls_Config.RD_Port = cls_GetRd_Config.RD_Port
                            cls_Config.RD_Model = cls_GetRd_Config.RD_Model
                            cls_Config.RD_Model_EXT = cls_GetRd_Config.RD_Model_EXT
                            cls_Config.RD_UserID = cls_GetRd_Config.RD_UserID
                            cls_Config.RD_Password = cls_GetRd_Config.RD_Password
                            'ファイルを閉じる
                        End Using
                    End If
                End If

                ' This check runs before reading because Read_dv_Program returns Nothing for a
                ' missing file, and setting RowFilter on Nothing would raise.
                If File.Exists(Path_Data_Epg) = False Then
                    MessageBox.Show(
                    "予約情報の取得に失敗しました",
                    "取得エラー",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Warning,
                    MessageBoxDefaultButton.Button1)
                    Config.Dispose()
                    Return
                End If

                dv_Program = Read_dv_Program(Path_Data_Epg)
                ' Read_dv_Reserved logs failures and returns Nothing. In that case the RowFilter
                ' assignment below raises an exception that the outer Catch reports.
                dv_Reserved = Read_dv_Reserved(Path_Data_Reserve)
                dv_UserChannel = Read_dv_UserChannel(Path_User_Channel)

                ' The ID column is the first field of each line, because the reader prepends the
                ' file name. Only the first matching row, index 0, is used below.
                dv_Program.RowFilter = "ID = '" & cmd_ID & "'"

                If dv_Program.Count = 0 Then
                    MessageBox.Show(
                    "番組情報の取得に失敗しました",
                    "番組情報取得エラー",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Warning,
                    MessageBoxDefaultButton.Button1)
                    Config.Dispose()
                    Return
                End If

                ' The user channel list must contain the program's CHANNEL_CODE. Otherwise
                ' dv_UserChannel(0) raises further down and the outer Catch shows the message.
                dv_UserChannel.RowFilter = "CHANNEL_CODE = '" & dv_Program(0).Row("CHANNEL_CODE") & "'"

                Dim Start_Date_Y As String = dv_Program(0).Row("DATA_DATE_Y")
                Dim Start_Date_M As String = dv_Program(0).Row("DATA_DATE_M")
                Dim Start_Date_D As String = dv_Program(0).Row("DATA_DATE_D")
                Dim Start_Time As String = dv_Program(0).Row("START_TIME")
                Dim End_Time As String = dv_Program(0).Row("END_TIME")

                Dim EndTime_Change As Boolean = False

                Dim DateTime_Start As DateTime
                Dim DateTime_End As DateTime

                Dim CommentName As String = Start_Date_Y & Start_Date_M & Start_Date_D & "_" & Mid(dv_Program(0).Row("TITLE"), 1, 10)

                ' An empty part ends Main before any parsing, because CDate and the two-digit hour
                ' parsing below require all five values.
                If Start_Date_Y = "" Or Start_Date_M = "" Or Start_Date_D = "" Or Start_Time = "" Or End_Time = "" Then
                    MessageBox.Show(
                "番組情報の取得に失敗しました",
                "番組情報取得エラー",
                MessageBoxButtons.OK,
                MessageBoxIcon.Warning,
                MessageBoxDefaultButton.Button1)
                    Return
                End If


                ' Guide times past midnight are written with hours of 24 and over, e.g. "25:30".
                ' CDate cannot parse those, so the hour becomes "01" and Mid(…, 3, 3) keeps ":30".
                ' The date is then moved on by one day below.
                Dim temp_StartTime As Integer = CType(Mid(dv_Program(0).Row("START_TIME"), 1, 2), Integer)
                ' Hours are taken from the first two characters, so times must start with a
                ' two-digit hour such as "09:15" or "25:30".
                Dim temp_EndTime As Integer = CType(Mid(dv_Program(0).Row("END_TIME"), 1, 2), Integer)

                If temp_StartTime >= 24 Then
                    ' For the edge case of 24, Right("0" & 0, 2) gives "00". For 34, Right("0" &
                    ' 10, 2) gives "10", and the date still moves by only one day.
                    Start_Time = Right("0" & (temp_StartTime - 24), 2) & Mid(Start_Time, 3, 3)
                End If

                If temp_EndTime >= 24 Then
                    End_Time = Right("0" & (temp_EndTime - 24), 2) & Mid(End_Time, 3, 3)
                End If

                ' Both values are built on the guide's date. An end time on the next day is
                ' correct only when the guide writes it as 24 or more.
                DateTime_Start = CDate(Start_Date_Y & "/" & Start_Date_M & "/" & Start_Date_D & " " & Start_Time)
                DateTime_End = CDate(Start_Date_Y & "/" & Start_Date_M & "/" & Start_Date_D & " " & End_Time)
                ' The date strings are refreshed after the start moves to the next day, because
                ' the overlap check compares them with each reservation's START_DATE fields.
                If temp_StartTime >= 24 Then
                    DateTime_Start = DateTime_Start.AddDays(1)
                    Start_Date_Y = Format(DateTime_Start, "yyyy")
                    Start_Date_M = Format(DateTime_Start, "MM")
                    Start_Date_D = Format(DateTime_Start, "dd")
                End If
                ' For example, start "23:30" and end "24:30" give an end of "00:30" one day later,
                ' while the start stays on the guide's date.
                If temp_EndTime >= 24 Then
                    DateTime_End = DateTime_End.AddDays(1)
                End If
                '===================================
                If cls_Config.StartTime1minus = True Then
                    '開始時間から1分引く
                    DateTime_Start = DateTime_Start.AddMinutes(-1)
                    ' Subtracting a minute can cross midnight, as "00:00" becomes "23:59" of the
                    ' previous day. That is why the date strings and the time text are all rebuilt
                    ' from DateTime_Start.
                    Start_Date_Y = Format(DateTime_Start, "yyyy")
                    Start_Date_M = Format(DateTime_Start, "MM")
                    Start_Date_D = Format(DateTime_Start, "dd")
                    Start_Time = Format(DateTime_Start, "HH:mm")
                End If
                If cls_Config.EndTime1minus = True Then
                    '終了時間から1分引く
                    DateTime_End = DateTime_End.AddMinutes(-1.0R)
                    ' End_Time text is regenerated only when this flag is set. Without an
                    ' adjustment it keeps the normalized guide text.
                    EndTime_Change = True
                End If
                If cls_Config.EndTime1plus = True Then
                    '終了時間に1分足す
                    DateTime_End = DateTime_End.AddMinutes(1.0R)
                    EndTime_Change = True
                End If

                ' And does not short-circuit, so both operands are evaluated. ENCHO_FLAG is
                ' compared as the text "True", and Extend_Time is in minutes. With the default of
                ' 60, an end of 22:00 becomes 23:00.
                If cls_Config.Extend And dv_Program(0).Row("ENCHO_FLAG") = "True" Then
                    '延長情報があれば
                    DateTime_End = DateTime_End.AddMinutes(cls_Config.Extend_Time)
                    EndTime_Change = True
                End If
                If EndTime_Change = True Then
                    ' Only HH:mm is kept. The end date held in DateTime_End does not reach the
                    ' form; only its time does.
                    End_Time = Format(DateTime_End, "HH:mm")
                End If

                fMain.txt_StartTime.Text = Start_Time
                fMain.txt_EndTime.Text = End_Time

                ' Shows the raw guide times, such as "25:00～25:30", before normalization and
                ' before the configured adjustments.
                fMain.lbl_PreTime.Text = dv_Program(0).Row("START_TIME") & "～" & dv_Program(0).Row("END_TIME")

                fMain.txt_Title.Text = dv_Program(0).Row("TITLE")
                ' Receives the fully adjusted start, so a start moved across midnight shows the
                ' new date.
                fMain.dtp_Date.Value = DateTime_Start
                ' Trim removes the CRLF when SUB_TITLE or DETAIL is empty, so the box does not
                ' start or end with a blank line.
                fMain.txt_Detail.Text = (dv_Program(0).Row("SUB_TITLE") & vbCrLf _
                                        & dv_Program(0).Row("DETAIL")).ToString.Trim()

                ' The first user-channel row with the program's channel code supplies both the
                ' number and the code.
                fMain.Current_Channel = dv_UserChannel(0).Row("CHANNEL_NUM")
                fMain.Current_ChannelCD = dv_UserChannel(0).Row("CHANNEL_CODE")

                '------------------------------
                fMain.Genre = dv_Program(0).Row("GENRE")
                '------------------------------
                If cls_Config.Mail_To <> "" Then
                    ' Mail_To holds one address per line. The combo box is filled only when the
                    ' text is non-empty, so SelectedIndex 0 below always has an item.
                    Dim Mail_To As Array = cls_Config.Mail_To.Split(CChar(vbLf))
                    Dim Mail_To_Text As String = ""

                    For Each Mail_To_Text In Mail_To

                        fMain.cmb_MailTo.Items.Add(Mail_To_Text)
                    Next
                    fMain.cmb_MailTo.SelectedIndex = 0
                End If
                '------------------------------
                '''''重複情報の呼び出し
                dv_Reserved.RowFilter = "(START_TIME <='" & Start_Time & "' AND END_TIME >='" & Start_Time & "') OR (START_TIME <='" & End_Time & "' AND END_TIME >='" & End_Time & "') "

                ' The filter above compares "HH:mm" strings, which sort in clock order because
                ' they are zero-padded. A reservation is selected when its span contains the new
                ' start or the new end, for example 21:00–22:00 against a new 21:30–22:30.
                If dv_Reserved.Count > 0 Then
                    For Conut As Integer = 0 To dv_Reserved.Count - 1
                        ' For rows on the same start date, a tuner of R1 or TS1 sets Change_Tuner.
                        ' For rows on other dates, the row counts only if LOOP_DATE contains the
                        ' weekday character of DateTime_Start. Change_Tuner is never set back to
                        ' False here.
                        If dv_Reserved.Item(Conut)("START_DATE_Y").ToString = Start_Date_Y And
                           dv_Reserved.Item(Conut)("START_DATE_M").ToString = Start_Date_M And
                           dv_Reserved.Item(Conut)("START_DATE_D").ToString = Start_Date_D Then
                            If dv_Reserved.Item(Conut)("TUNER").ToString = "R1" Or
                                dv_Reserved.Item(Conut)("TUNER").ToString = "TS1" Then
                                fMain.Change_Tuner = True
                            End If
                        Else
                            '指定曜日と重複している場合
                            If (InStr(dv_Reserved.Item(Conut)("LOOP_DATE").ToString, Weekday_Name(Weekday(DateTime_Start))) > 0) Then
                                ' Weekday returns 1 for Sunday through 7 for Saturday under the
                                ' default first day, and Weekday_Name turns that into the
                                ' character searched for in LOOP_DATE.
                                If dv_Reserved.Item(Conut)("TUNER").ToString = "R1" Or
                                    dv_Reserved.Item(Conut)("TUNER").ToString = "TS1" Then
                                    fMain.Change_Tuner = True
                                End If
                            End If
                        End If
                    Next
                End If

                ' Config is disposed only after the main form closes.
                Application.Run(fMain)
                Config.Dispose()
                fMain.Dispose()
            End If
        Catch ex As Exception
            ' Any exception from the steps above ends Main with its message. The mutex is released
            ' when the process exits.
            MessageBox.Show(
        ex.Message,
        "エラー発生",
        MessageBoxButtons.OK,
        MessageBoxIcon.Error,
        MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Loads FileName into cls_Config, or writes a default file and sets the ByRef flag when none
    ''' exists. The flag is only ever set to True here, so on a successful load the caller's False
    ''' stays.
    ''' </summary>
    Public Shared Sub Check_Config(ByRef FormShow_Flag As Boolean)
        Try
            ' The defaults are serialized immediately, so the next call or run finds a file and
            ' takes the load branch.
            If File.Exists(FileName) = False Then
                '新規設定ファイル作成
                'ConfigClassの生成
                cls_Config.RD_IP = "192.168.1.15"
                cls_Config.RD_Port = 80
                cls_Config.RD_UserID = ""
                cls_Config.RD_Password = ""
                cls_Config.RD_Config = ""
                cls_Config.Reserve_Save = False
                cls_Config.StartTime1minus = False
                cls_Config.EndTime1minus = False
                cls_Config.EndTime1plus = False
                cls_Config.Extend = False
                cls_Config.Extend_Time = 60

                cls_Config.Mail_Type = 0
                cls_Config.Mail_From = ""
                cls_Config.Mail_To = ""
                cls_Config.Mail_Smtp = ""
                ' Mail ports are stored as text, while RD_Port is numeric.
                cls_Config.Mail_SmtpPort = "25"
                cls_Config.Mail_RdMailPass = ""
                cls_Config.Mail_Pro = False
                cls_Config.Mail_UserID = ""
                cls_Config.Mail_MailPass = ""
                cls_Config.Mail_Smtp_Type = 0
                cls_Config.Mail_Pop = ""
                cls_Config.Mail_PopPort = "110"

                'XmlSerializerオブジェクトを作成します。
                Dim serializer2 As New XmlSerializer(GetType(ClassConfig))
                '書き込むファイルが既に存在している場合は上書きする。
                Using stream As New FileStream(FileName, FileMode.Create)
                    'シリアル化しファイルに保存
                    serializer2.Serialize(stream, cls_Config)
                    'ファイルを閉じる
                End Using
                '明示的に指定
                serializer2 = Nothing

                MessageBox.Show(
                "最初に設定を行ってください。",
                "設定が見つかりませんでした",
                MessageBoxButtons.OK,
                MessageBoxIcon.Warning,
                MessageBoxDefaultButton.Button1)
                ' Tells Main to show the settings form before it continues with the reservation.
                FormShow_Flag = True
                Return
            Else
                ' A file that fails to deserialize is deleted, and the recursive call then takes
                ' the create-defaults branch, so it recurses one level only and sets the caller's
                ' flag.
                Try
                    '設定ファイルを開く
                    Using stream As New FileStream(FileName, FileMode.OpenOrCreate, FileAccess.ReadWrite)
                        '逆シリアル化して読み込み
                        serializer = New XmlSerializer(GetType(ClassConfig))
                        ' The deserialized object replaces the cls_Config reference rather than
                        ' updating the existing one.
                        cls_Config = CType(serializer.Deserialize(stream), ClassConfig)
                        'ファイルを閉じる
                    End Using
                Catch ex As Exception
                    'ファイルに不備があった場合
                    File.Delete(FileName)
                    MessageBox.Show(
                    "データに不整合が見つかったため初期化しました。",
                    "データエラー",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Warning,
                    MessageBoxDefaultButton.Button1)
                    Check_Config(FormShow_Flag)
                End Try
            End If
        Catch ex As Exception
            ' Failures outside the inner Try are only reported, for example when the default file
            ' cannot be written, and the flag is left as it was.
            MessageBox.Show(
            ex.Message,
            "例外エラー発生",
            MessageBoxButtons.OK,
            MessageBoxIcon.Error,
            MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Probes HostUrl over HTTP. It returns True for status 200 or 401, so a server that asks for
    ''' credentials counts as reachable. Other statuses, timeouts and connection failures give
    ''' False. Create runs outside the Try, so an invalid URL raises to the caller.
    ''' </summary>
    Public Shared Function Net_Check2(ByVal HostUrl As String, ByVal PingTimeOut As Integer) As Boolean
        Dim pretemp_Result As Boolean = False
        Dim LocalWebRequest As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create(HostUrl)
        ' HttpWebRequest.Timeout is in milliseconds.
        LocalWebRequest.Timeout = PingTimeOut

        Dim LocalWebResponse As System.Net.HttpWebResponse = Nothing
        Try
            LocalWebResponse = LocalWebRequest.GetResponse()
            LocalWebRequest.Abort()
            If LocalWebResponse.StatusCode = Net.HttpStatusCode.OK Or LocalWebResponse.StatusCode = Net.HttpStatusCode.Unauthorized Then
                pretemp_Result = True
            End If
            LocalWebResponse.GetResponseStream().Close()
        Catch ex As System.Net.WebException
            ' Non-success HTTP codes arrive as a WebException with status ProtocolError. The code
            ' is then read from ex.Response, so a 401 still yields True.
            If ex.Status = Net.WebExceptionStatus.ProtocolError Then
                Dim ex_Response As System.Net.HttpWebResponse = ex.Response
                If ex_Response.StatusCode = Net.HttpStatusCode.OK Or ex_Response.StatusCode = Net.HttpStatusCode.Unauthorized Then
                    pretemp_Result = True
                End If
                ex_Response.Close()
            End If
        Finally
            ' Closing here also covers the success path, where the response stream was already
            ' closed.
            If Not LocalWebResponse Is Nothing Then
                LocalWebResponse.Close()
                LocalWebResponse = Nothing
            End If
            If Not LocalWebRequest Is Nothing Then
                LocalWebRequest = Nothing
            End If
        End Try
        Return pretemp_Result
    End Function

    ''' <summary>
    ''' Sends one ICMP echo with the default timeout. Any exception, such as an unresolvable host,
    ''' is swallowed and gives False.
    ''' </summary>
    Public Shared Function Net_Check(ByVal HostUrl As String) As Boolean
        Dim Result As Boolean = False
        Try
            Dim pingSender As New System.Net.NetworkInformation.Ping
            Dim Ping_Result As System.Net.NetworkInformation.PingReply = pingSender.Send(HostUrl)

            If Ping_Result.Status = Net.NetworkInformation.IPStatus.Success Then
                Result = True
            End If
            pingSender.Dispose()
        Catch ex As Exception

        End Try

        Return Result
    End Function

    ''' <summary>
    ''' On success HostName is replaced with the first resolved IPv4 address. Text
    ''' shaped like four dotted groups of 1 to 3 digits is returned unchanged, with no lookup. On
    ''' failure the error is logged, False is returned and HostName keeps its value.
    ''' </summary>
    Public Shared Function Get_IPAddress(ByRef HostName As String) As Boolean
        Dim Result As Boolean = False
        Try
            ' Empty or whitespace text returns False without a lookup and without logging.
            If HostName.Trim = "" Then
                Return Result
            End If
            Dim RegexIP As System.Text.RegularExpressions.Regex
            RegexIP = New System.Text.RegularExpressions.Regex("/[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}/" & "|^[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}$")
            'IPアドレスかどうか調べる
            If RegexIP.IsMatch(HostName) Then
                Result = True
            Else
                'ホスト名からIPアドレスを取得する
                Dim ResultIPHostEntry As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(HostName)
                'IPアドレスを表示する
                For Each HostAddress As System.Net.IPAddress In ResultIPHostEntry.AddressList
                    ' Only IPv4 addresses are taken. If the lookup returns only IPv6 addresses,
                    ' the result stays False and HostName is unchanged without an error entry.
                    If HostAddress.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork Then
                        HostName = HostAddress.ToString
                        Result = True
                        '１つ目のIPだけを返す
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            ' Lookup failures such as an unknown host are written to the error log rather than
            ' shown.
            Write_Error("Get_IPAddress", ex.Message)
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Appends a timestamped block to a file under the executable directory. FilePath is
    ''' concatenated directly, so it needs a leading backslash, as in "\log.txt". The existence
    ''' check runs before the delete, so with both flags True an existing file is replaced and a
    ''' missing one is skipped.
    ''' </summary>
    Public Shared Sub WriteText(ByVal mes As String, ByVal FilePath As String, ByVal ExistsCheck As Boolean, ByVal ExistsDelete As Boolean)

        Dim AbsolutePath As String = GetAssmblyDirecrtory() & FilePath

        If ExistsCheck = True Then
            If File.Exists(AbsolutePath) = False Then
                Exit Sub
            End If
        End If
        If ExistsDelete = True Then
            If File.Exists(AbsolutePath) = True Then
                File.Delete(AbsolutePath)
            End If
        End If
        Try
            'FileStreamオブジェクトの作成
            Using fs = New FileStream(AbsolutePath, FileMode.OpenOrCreate, FileAccess.ReadWrite)
                '書き込むファイルが既に存在している場合は、上書きする
                Dim enc_sjis As Encoding = System.Text.Encoding.GetEncoding("Shift-JIS")
                'StreamWriterオブジェクトの作成
                Using sw As New StreamWriter(fs, enc_sjis)
                    '位置をストリームの末尾にする
                    sw.BaseStream.Seek(0, SeekOrigin.End)
                    If cls_Config.RD_UserID <> "" Then
                        mes = mes.Replace(cls_Config.RD_UserID, "***User_ID***")
                    End If
                    If cls_Config.RD_Password <> "" Then
                        mes = mes.Replace(cls_Config.RD_Password, "****User_Pass***")
                    End If
                    If cls_Config.RD_IP <> "" Then
                        mes = mes.Replace(cls_Config.RD_IP, "***.***IP***.***")
                    End If
                    If cls_Config.RD_Port.ToString <> "" Then
                        mes = mes.Replace(":" & cls_Config.RD_Port.ToString, ":***Port***")
                    End If
                    ' Write adds no line break at the end, so the next block's header follows
                    ' directly after this block's last character.
                    mes = "■■■" & Now.ToString & "■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■" & vbNewLine & mes
                    '書き込む
                    sw.Write(mes.ToString)
                End Using
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Public Shared Sub Write_Error(ByVal Place As String, ByVal Mes As String)

        Dim FilePath As String = GetAssmblyDirecrtory() & "\RESERVE_RD_POST_ERRORLOG.txt"
        Dim FileData As String = ""

        Try
            FileData = Now & "," & Place & "," & Mes.Replace(",", "，").Replace(vbCrLf, "　")
            ' The True argument opens the log in append mode and creates it when it is missing.
            ' Write errors are ignored.
            Using sr As New StreamWriter(FilePath, True, enc_jis)
                sr.WriteLine(FileData)
            End Using
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Returns the directory without a trailing separator, which is why callers add "\" themselves.
    ''' </summary>
    Public Shared Function GetAssmblyDirecrtory() As String
        Dim Result As String = My.Application.Info.DirectoryPath.ToString()
        Return Result
    End Function

    ''' <summary>
    ''' Calls GetDirectoryName twice to go up two levels, so C:\App\plugin\tool gives C:\App. For
    ''' C:\App the first call gives C:\ and the second returns Nothing, which concatenation treats
    ''' as empty.
    ''' </summary>
    Public Shared Function Get_UpDir_Path(ByVal Path As String) As String
        Dim Result As String = ""
        Try
            Dim UpDirectory As String = ""
            UpDirectory = System.IO.Path.GetDirectoryName(Path)
            Result = System.IO.Path.GetDirectoryName(UpDirectory)
        Catch ex As Exception
            MessageBox.Show(
           ex.Message,
           "例外エラー発生(Get_UpDir_Path)",
           MessageBoxButtons.OK,
           MessageBoxIcon.Error,
           MessageBoxDefaultButton.Button1)
        End Try

        Return Result

    End Function

    ''' <summary>
    ''' Reads one program file into a 21-column table. Each line is prefixed with the file name, so
    ''' its first field lands in ID. Fields cannot contain commas. A line with more values than
    ''' columns makes ItemArray raise, and the catch then returns Nothing. A missing file also
    ''' returns Nothing, without a message.
    ''' </summary>
    Public Shared Function Read_dv_Program(ByVal Path_Data_Epg As String) As DataView
        Dim dt_ArraList As New DataTable
        Dim dv As DataView = Nothing
        Dim row As DataRow
        Dim RecArray As Array

        Try
            'Viewに配列が渡される事で設定される
            dt_ArraList.Columns.Add(New DataColumn("FILE_NAME", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("ID", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("CHANNEL_FILENAME", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("CHANNEL_CODE", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("DATA_DATE_Y", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("DATA_DATE_M", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("DATA_DATE_D", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("START_TIME", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("END_TIME", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("TITLE", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("SUB_TITLE", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("DETAIL", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("GENRE", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("GENRE_SUB", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("ENCHO_FLAG", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("ICON_NEWENDREP", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("ICON_OTHER", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("URL", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("IEPG_URL", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("G_CODE", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("MEMO", GetType(String)))
            If File.Exists(Path_Data_Epg) = True Then
                Using fs As New FileStream(Path_Data_Epg, FileMode.OpenOrCreate, FileAccess.Read)
                    Using sr As New StreamReader(fs, enc_jis)
                        Do Until sr.EndOfStream
                            Dim tmp As String = System.IO.Path.GetFileName(Path_Data_Epg) & "," & sr.ReadLine
                            RecArray = tmp.Split(","c)

                            row = dt_ArraList.NewRow()
                            '用意した配列をテーブルオブジェクトにすり込む
                            row.ItemArray = RecArray
                            '行をテーブルに追加する
                            dt_ArraList.Rows.Add(row)
                        Loop
                    End Using
                End Using
                ' The view is created only after every line is read, so any failure returns
                ' Nothing rather than a partial view.
                dv = New DataView(dt_ArraList)
            End If
        Catch ex As Exception
            MessageBox.Show(
           ex.Message,
           "例外エラー発生(Read_dv_Program)",
           MessageBoxButtons.OK,
           MessageBoxIcon.Error,
           MessageBoxDefaultButton.Button1)
        End Try
        Return dv

    End Function

    ''' <summary>
    ''' Merges every *.dat file in the directory into one 21-column table, with each row tagged with
    ''' its source file name in FILE_NAME. Failures, including a missing directory, are logged
    ''' rather than shown, and Nothing is returned even when some rows were already read.
    ''' </summary>
    Public Shared Function Read_dv_Reserved(ByVal Path_Data_Rec As String) As DataView
        Dim dt_ArraList As New DataTable
        Dim al_ArraList As New ArrayList
        Dim dv As DataView = Nothing
        Dim files As String()
        Dim FilePath As String
        Dim row As DataRow
        Dim RecArray As Array

        Try
            'Viewに配列が渡される事で設定される
            dt_ArraList.Columns.Add(New DataColumn("FILE_NAME", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("ID", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("CHANNEL_CODE", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("START_DATE_Y", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("START_DATE_M", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("START_DATE_D", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("END_DATE_Y", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("END_DATE_M", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("END_DATE_D", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("LOOP_DATE", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("START_TIME", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("END_TIME", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("TITLE", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("SUB_TITLE", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("DETAIL", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("COLOR", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("TUNER", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("PRIORITY", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("ENCHO_FLAG", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("RUN_FLAG", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("MEMO", GetType(String)))

            files = System.IO.Directory.GetFiles(Path_Data_Rec, "*.dat")
            '変数filesに配列が格納される
            al_ArraList.AddRange(files)
            For Each FilePath In al_ArraList
                '再生中ファイル
                Using fs As New FileStream(FilePath, FileMode.OpenOrCreate, FileAccess.Read)
                    Using sr As New StreamReader(fs, enc_jis)
                        Do Until sr.EndOfStream
                            '変数Viewに内容を格納
                            Dim tmp As String = System.IO.Path.GetFileName(FilePath) & "," & sr.ReadLine
                            RecArray = tmp.Split(","c)
                            row = dt_ArraList.NewRow()
                            '用意した配列をテーブルオブジェクトにすり込む
                            row.ItemArray = RecArray
                            '行をテーブルに追加する
                            dt_ArraList.Rows.Add(row)
                        Loop
                    End Using
                End Using
            Next
            dv = New DataView(dt_ArraList)
        Catch ex As Exception
            Write_Error("Read_dv_Reserved", ex.Message)
        End Try
        Return dv
    End Function

    ''' <summary>
    ''' Reads the channel list without a file-name prefix, so the first field goes into the Integer
    ''' SORT column. A non-numeric first field raises, shows a message and returns Nothing.
    ''' </summary>
    Public Shared Function Read_dv_UserChannel(ByVal Path_User_Channel As String) As DataView
        Dim dt_ArraList As New DataTable
        Dim dv As DataView = Nothing
        Dim row As DataRow
        Dim RecArray As Array
        Try
            'Viewに配列が渡される事で設定される
            dt_ArraList.Columns.Add(New DataColumn("SORT", GetType(Integer)))
            dt_ArraList.Columns.Add(New DataColumn("AREA_FILENAME", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("AREA_CODE", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("CHANNEL_FILENAME", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("CHANNEL_CODE", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("CHANNEL_NUM", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("CHANNEL_NAME", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("REMOCON_CODE", GetType(String)))
            dt_ArraList.Columns.Add(New DataColumn("URL", GetType(String)))
            'user_channel.datから値を取ってくる
            '再生中ファイル
            Using fs As New FileStream(Path_User_Channel, FileMode.OpenOrCreate, System.IO.FileAccess.Read)
                Using sr As New StreamReader(fs, enc_jis)
                    Do Until sr.EndOfStream
                        Dim tmp As String = sr.ReadLine
                        RecArray = tmp.Split(","c)
                        row = dt_ArraList.NewRow()
                        '用意した配列をテーブルオブジェクトにすり込む
                        row.ItemArray = RecArray
                        '行をテーブルに追加する
                        dt_ArraList.Rows.Add(row)
                    Loop
                End Using
            End Using
            dv = New DataView(dt_ArraList)
        Catch ex As Exception
            MessageBox.Show(
           ex.Message,
           "例外エラー発生(Read_dv_UserChannel)",
           MessageBoxButtons.OK,
           MessageBoxIcon.Error,
           MessageBoxDefaultButton.Button1)
        End Try
        Return dv
    End Function

    ''' <summary>
    ''' Maps 1 to 7, Sunday first as Weekday returns them, to one day character each. Any other
    ''' value returns an empty string.
    ''' </summary>
    Public Shared Function Weekday_Name(ByVal str As Integer) As String
        Dim Result As String = ""
        Try
            Select Case str
                Case 1
                    Result = "日"
                Case 2
                    Result = "月"
                Case 3
                    Result = "火"
                Case 4
                    Result = "水"
                Case 5
                    Result = "木"
                Case 6
                    Result = "金"
                Case 7
                    Result = "土"
            End Select
        Catch ex As Exception
        End Try
        Return Result
    End Function

End Class
