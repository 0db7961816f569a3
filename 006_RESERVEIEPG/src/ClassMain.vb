' Turns one programme entry into a Shift-JIS programme-info file (Content-type
' application/x-tv-program-info). It finds the entry in a comma-separated EPG data file using the
' FILE= and ID= arguments, and takes the station name from user_channel.dat. Check_Config loads
' the shared settings object cls from the XML .config next to the executable, or creates it with
' defaults. FormMain is shown to edit them, and they are saved again on OK. The written file can
' then be opened and deleted. A named mutex stops a second instance, and without both arguments
' only the settings screen runs.
Partial Class ClassMain

#Region "変数定義"
    ''' <summary>
    ''' Used to read both comma-separated data files, which are in Shift-JIS.
    ''' </summary>
    Private Shared enc_jis As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift-JIS")
    ''' <summary>
    ''' Current settings, shared by every step; Check_Config replaces this instance with the
    ''' deserialized one when the .config loads.
    ''' </summary>
    Public Shared cls As New ClassXml
    Private Shared serializer As System.Xml.Serialization.XmlSerializer
    Private Shared _mutex As System.Threading.Mutex
    ''' <summary>
    ''' Full path of the XML settings file, set first in Main so Check_Config and the save steps all
    ''' use the same file.
    ''' </summary>
    Private Shared FileName As String = ""
    Private Shared [File] As IO.File
    Private Shared dv_Program As System.Data.DataView = Nothing
    Private Shared dv_UserChannel As System.Data.DataView = Nothing
    ''' <summary>
    ''' Taken from a FILE= argument and appended to the data\epg folder path to find the programme
    ''' data file.
    ''' </summary>
    Public Shared cmd_FileName As String = ""
    ''' <summary>
    ''' Taken from an ID= argument and matched against the ID column to pick exactly one programme
    ''' row.
    ''' </summary>
    Public Shared cmd_ID As String = ""

#End Region

#Region "メイン"
    ''' <summary>
    ''' エントリーポイント
    ''' </summary>
    ''' <remarks></remarks>
    <STAThread()> _
    Public Shared Sub Main()

        Try

            ' The settings file is the executable's name with a .config extension, in the
            ' executable's folder.
            FileName = GetAssmblyDirecrtory() & "\" & IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".config"

            Dim OutPut As String = ""
            Dim OutPutFileName As String = ""
            Dim OutPutName As String
            Dim FormShow_Flag As Boolean = False
            Dim Show_ConfigOnly As Boolean = False
            Dim createdNew As Boolean

            Dim Date_Str_Y As String
            Dim Date_Str_M As String
            Dim Date_Str_D As String
            Dim Time_Str_S As String
            Dim Time_Str_E As String
            Dim Time_Edit_Flag As Boolean

            Dim dt_Start As DateTime
            Dim dt_End As DateTime

            Application.EnableVisualStyles()
            Cursor.Current = Cursors.Default

            'ミューテックス名を決める
            _mutex = New System.Threading.Mutex(True, "RESERVE_IEPG", createdNew)
            ' The mutex is created already owned, so createdNew is False whenever another instance
            ' holds the name "RESERVE_IEPG"; that instance's lock stays in place and this one
            ' exits.
            If Not createdNew Then
                '多重起動である時、メッセージを表示し終了
                MessageBox.Show("多重起動はできません。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Return
            End If

            Dim fm As New FormMain
            ' Arguments are matched as substrings, so any argument containing "config" turns on
            ' config-only mode. "FILE=" and "ID=" are removed wherever they appear to leave the
            ' value.
            For Each cmd As String In My.Application.CommandLineArgs
                If InStr(cmd, "config") > 0 Then
                    Show_ConfigOnly = True
                End If
                If InStr(cmd, "FILE=") > 0 Then
                    cmd_FileName = cmd.Replace("FILE=", "")
                End If
                If InStr(cmd, "ID=") > 0 Then
                    cmd_ID = cmd.Replace("ID=", "")
                End If
            Next

            ' Either argument being missing puts the program in settings-only mode. The message is
            ' skipped when the "config" argument was given on purpose.
            If cmd_FileName = "" Or cmd_ID = "" Then
                If Not Show_ConfigOnly Then
                    MessageBox.Show("EpgNavi本体から連携されていないため、設定画面のみ表示します。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
                Check_Config(FormShow_Flag)
                Application.Run(fm)

                ' Only an OK result writes the settings. The old file is deleted first, then cls
                ' is serialized into a newly created file.
                If fm.DialogResult = DialogResult.OK Then
                    If IO.File.Exists(FileName) Then
                        IO.File.Delete(FileName)
                    End If

                    Dim writingXml As New System.Xml.Serialization.XmlSerializer(GetType(ClassXml))
                    Using fs As New IO.FileStream(FileName, IO.FileMode.Create)
                        writingXml.Serialize(fs, cls)
                    End Using

                    MessageBox.Show("正常に保存されました", "保存完了", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If

                Return
            End If

            Check_Config(FormShow_Flag)

            ' FormShow_Flag is set only when Check_Config had to create defaults, so the first run
            ' asks for settings before any output. Processing carries on afterwards whatever the
            ' dialog result was.
            If FormShow_Flag Then
                Application.Run(fm)

                If fm.DialogResult = DialogResult.OK Then
                    If IO.File.Exists(FileName) Then
                        IO.File.Delete(FileName)
                    End If

                    Dim writingXml As New System.Xml.Serialization.XmlSerializer(GetType(ClassXml))
                    Using fs As New IO.FileStream(FileName, IO.FileMode.Create)
                        writingXml.Serialize(fs, cls)
                    End Using

                    MessageBox.Show("正常に保存されました", "保存完了", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
            End If

            Dim Path_User_Channel As String = ""
            Dim Path_Data_Epg As String = ""

            ' Both data files are looked up from the folder Get_UpDir_Path returns for the
            ' executable's directory, not from the executable's folder itself.
            Path_Data_Epg = Get_UpDir_Path(GetAssmblyDirecrtory()) & "\data\epg\" & cmd_FileName
            Path_User_Channel = Get_UpDir_Path(GetAssmblyDirecrtory()) & "\user_channel.dat"

            If IO.File.Exists(Path_Data_Epg) Then
            Else
                MessageBox.Show("予約情報の取得に失敗しました", "取得エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Return
            End If

            dv_Program = Read_dv_Program(Path_Data_Epg)
            dv_UserChannel = Read_dv_UserChannel(Path_User_Channel)

            ' Single quotes are doubled so the ID stays one string literal inside the RowFilter
            ' expression. Only the first matching row is used below.
            dv_Program.RowFilter = "ID = '" & cmd_ID.Replace("'", "''") & "'"
            If dv_Program.Count = 0 Then
                MessageBox.Show("番組情報の取得に失敗しました", "番組情報取得エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Return
            End If

            ' Filters channels by the programme's channel code. If nothing matches, reading row 0
            ' for the station line raises an error, which the outer handler reports.
            dv_UserChannel.RowFilter = "CHANNEL_CODE = '" & CStr(dv_Program(0).Row.Item("CHANNEL_CODE")).Replace("'", "''") & "'"

            Date_Str_Y = CStr(dv_Program(0).Row.Item("DATA_DATE_Y"))
            Date_Str_M = CStr(dv_Program(0).Row.Item("DATA_DATE_M"))
            Date_Str_D = CStr(dv_Program(0).Row.Item("DATA_DATE_D"))
            Time_Str_S = dv_Program(0).Row.Item("START_TIME")
            Time_Str_E = dv_Program(0).Row.Item("END_TIME")
            Time_Edit_Flag = False

            ' The output name is year, month and day run together, an underscore, then up to the
            ' first 10 characters of the title; Mid returns the whole title when it is shorter.
            OutPutName = Date_Str_Y & Date_Str_M & Date_Str_D & "_" & Mid(dv_Program(0).Row.Item("TITLE"), 1, 10)

            If Date_Str_Y = "" Or Date_Str_M = "" Or Date_Str_D = "" Or Time_Str_S = "" Or Time_Str_E = "" Then
                MessageBox.Show("番組情報の取得に失敗しました", "番組情報取得エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Return
            End If

            ' The hour is the first two characters of the time string; a non-numeric value makes
            ' CInt throw into the outer handler.
            Dim H_Start As Integer = CInt(Mid(dv_Program(0).Row.Item("START_TIME"), 1, 2))
            Dim H_End As Integer = CInt(Mid(dv_Program(0).Row.Item("END_TIME"), 1, 2))

            ' Hours past midnight are written as 24 or more. For example, "25:30" gives H_Start
            ' 25, which becomes "01" joined to Mid(...,3,3) ":30", so "01:30". The date fields are
            ' not changed here.
            If H_Start >= 24 Then

                Time_Str_S = Right("0" & CStr(H_Start - 24), 2) & Mid(Time_Str_S, 3, 3)

            End If

            If H_End >= 24 Then

                Time_Str_E = Right("0" & CStr(H_End - 24), 2) & Mid(Time_Str_E, 3, 3)

            End If

            ' CDate parses "Y/M/D HH:mm" with the current culture. These values carry the minute
            ' adjustments below, while the text fields are what get written.
            dt_Start = CDate(Date_Str_Y & "/" & Date_Str_M & "/" & Date_Str_D & " " & Time_Str_S)
            dt_End = CDate(Date_Str_Y & "/" & Date_Str_M & "/" & Date_Str_D & " " & Time_Str_E)

            ' The date fields are rebuilt from dt_Start because taking one minute off a 00:00
            ' start moves it to 23:59 of the previous day.
            If cls.StartTime1minus Then
                dt_Start = dt_Start.AddMinutes(-1)
                Date_Str_Y = Format(dt_Start, "yyyy")
                Date_Str_M = Format(dt_Start, "MM")
                Date_Str_D = Format(dt_Start, "dd")
                Time_Str_S = Format(dt_Start, "HH:mm")
            End If

            ' Both end options can be on together; -1 and +1 then cancel out, but the end string
            ' is still reformatted.
            If cls.EndTime1minus Then
                dt_End = dt_End.AddMinutes(-1)
                Time_Edit_Flag = True
            End If

            If cls.EndTime1plus Then
                dt_End = dt_End.AddMinutes(1)
                Time_Edit_Flag = True
            End If

            ' And evaluates both sides. The programme row's flag must be the literal text "True"
            ' for the configured number of minutes to be added.
            If cls.Extend And dv_Program(0).Row.Item("ENCHO_FLAG") = "True" Then
                dt_End = dt_End.AddMinutes(cls.Extend_Time)
                Time_Edit_Flag = True
            End If

            ' The end string is rebuilt only when a minute adjustment ran, so an unadjusted end
            ' keeps its original text, including any hour wrapped above.
            If Time_Edit_Flag Then

                Time_Str_E = Format(dt_End, "HH:mm")

            End If

            OutPut = ""

            ' The header lines are name: value pairs. The empty line that follows separates them
            ' from the body, which holds the subtitle and the detail text.
            OutPut += "Content-type: application/x-tv-program-info; charset=shift_jis" & vbCrLf
            OutPut += "version: 1" & vbCrLf
            OutPut += "station: " & dv_UserChannel(0).Row.Item("CHANNEL_NAME") & vbCrLf
            OutPut += "year: " & Date_Str_Y & vbCrLf
            OutPut += "month: " & Date_Str_M & vbCrLf
            OutPut += "date: " & Date_Str_D & vbCrLf
            OutPut += "start: " & Time_Str_S & vbCrLf
            OutPut += "end: " & Time_Str_E & vbCrLf
            OutPut += "program-title: " & dv_Program(0).Row.Item("TITLE") & vbCrLf
            OutPut += vbCrLf

            OutPut += dv_Program(0).Row.Item("SUB_TITLE") & vbCrLf
            OutPut += dv_Program(0).Row.Item("DETAIL") & vbCrLf

            ' The stored extension is normalised before use: empty becomes "tvpi", and ".tvpi"
            ' (the default Check_Config writes) loses its dot. This only changes the in-memory
            ' settings here, not the saved file.
            If cls.File_Extention = "" Then
                cls.File_Extention = "tvpi"
            ElseIf Mid(cls.File_Extention, 1, 1) = "." Then
                cls.File_Extention = Mid(cls.File_Extention, 2)
            Else
                cls.File_Extention = cls.File_Extention
            End If

            ' If the chosen folder is empty or no longer exists, the file is written next to the
            ' executable instead.
            If cls.FileSave_Dir <> "" Then
                If IO.Directory.Exists(cls.FileSave_Dir) Then
                    OutPutFileName = cls.FileSave_Dir & OutPutName & "." & cls.File_Extention
                Else
                    OutPutFileName = GetAssmblyDirecrtory() & "\" & OutPutName & "." & cls.File_Extention
                End If
            Else
                OutPutFileName = GetAssmblyDirecrtory() & "\" & OutPutName & "." & cls.File_Extention
            End If

            ' The writer below opens in append mode, so an existing file of the same name is
            ' deleted first to avoid adding to old content.
            If IO.File.Exists(OutPutFileName) Then
                IO.File.Delete(OutPutFileName)
            End If

            ' Code page 932 is Shift-JIS, which matches the charset named in the header line.
            Using sw As New IO.StreamWriter(OutPutFileName, True, System.Text.Encoding.GetEncoding(932))
                sw.Write(OutPut)
            End Using

            If cls.Run_Now Then
                Dim p As System.Diagnostics.Process = Nothing
                ' With Run_Program2 on and an existing program path, that program gets the file as
                ' its argument. Otherwise the file itself is started, so the system's association
                ' for the extension opens it.
                If cls.Run_Program2 Then
                    If IO.File.Exists(cls.Run_Program_Path) Then
                        ' The argument is quoted when the path has spaces so the program receives it
                        ' as one argument; the file's own name stays for the delete below.
                        Dim Argument As String = OutPutFileName
                        If InStr(OutPutFileName, " ") > 0 Then
                            Argument = """" & OutPutFileName & """"
                        End If
                        p = System.Diagnostics.Process.Start(cls.Run_Program_Path, Argument)
                    Else
                        p = System.Diagnostics.Process.Start(OutPutFileName, "")
                    End If
                Else
                    p = System.Diagnostics.Process.Start(OutPutFileName, "")
                End If

                ' Waiting for the started process means the optional delete happens only after the
                ' program has finished with the file.
                p.WaitForExit()
                p.Close()
                p.Dispose()

                If cls.Run_FileDel Then
                    IO.File.Delete(OutPutFileName)
                End If

            End If

            fm.Dispose()

        Catch ex As Exception
            ' Any failure in the steps above, including a data view left Nothing by a failed read,
            ' ends up as this message and the program exits.
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub
#End Region

#Region "config存在確認"
    ''' <summary>
    ''' Uses ByRef so Main can tell that no settings existed and the form must be shown first.
    ''' </summary>
    Private Shared Sub Check_Config(ByRef FormShow_Flag As Boolean)

        Try

            If IO.File.Exists(FileName) Then

                Try
                    Using fs As New IO.FileStream(FileName, IO.FileMode.OpenOrCreate, IO.FileAccess.ReadWrite)
                        serializer = New System.Xml.Serialization.XmlSerializer(GetType(ClassXml))
                        ' Replaces the shared cls with the deserialized settings, so later reads
                        ' in Main see the saved values.
                        cls = CType(serializer.Deserialize(fs), ClassXml)
                    End Using
                Catch ex As Exception
                    ' An unreadable file is deleted and this method calls itself once more. That
                    ' call takes the no-file branch, writing defaults and setting FormShow_Flag.
                    IO.File.Delete(FileName)
                    MessageBox.Show("データに不整合が見つかったため初期化しました。", "データエラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Check_Config(FormShow_Flag)
                End Try

            Else

                ' First-run defaults. The extension is stored with a leading dot, which Main
                ' strips before use. Run_Now and Run_FileDel start on, and the extension time is
                ' 60 minutes.
                cls.FileSave_Dir = ""
                cls.File_Extention = ".tvpi"
                cls.Run_Now = True
                cls.Run_Program1 = True
                cls.Run_Program2 = False
                cls.Run_Program_Path = ""
                cls.Run_FileDel = True

                cls.StartTime1minus = False
                cls.EndTime1minus = False
                cls.EndTime1plus = False
                cls.Extend = False
                cls.Extend_Time = 60

                Dim writingXml As New System.Xml.Serialization.XmlSerializer(GetType(ClassXml))
                Using fs As New IO.FileStream(FileName, IO.FileMode.Create)
                    writingXml.Serialize(fs, cls)
                End Using
                writingXml = Nothing

                MessageBox.Show("最初に設定を行ってください。", "設定が見つかりませんでした", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                FormShow_Flag = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            File = Nothing
        End Try

    End Sub

#End Region

#Region "Net_Check"
    ''' <summary>
    ''' インターネット接続チェック
    ''' </summary>
    ''' <param name="HostUrl">ホスト名</param>
    ''' <param name="PingTimeOut">タイムアウト値(未使用)</param>
    ''' <returns>True:インターネットに接続されている, False:インターネットに接続されていない</returns>
    ''' <remarks></remarks>
    Private Shared Function Net_Check(ByVal HostUrl As String, ByVal PingTimeOut As Integer) As Boolean
        Dim actual As Boolean = False
        Dim request As System.Net.HttpWebRequest = CType(System.Net.WebRequest.Create(HostUrl), System.Net.HttpWebRequest)
        Dim response As System.Net.HttpWebResponse = Nothing
        Try
            response = CType(request.GetResponse(), System.Net.HttpWebResponse)
            request.Abort()
            ' A 200 or 401 reply both count as reachable, since either means the host answered.
            If response.StatusCode = System.Net.HttpStatusCode.OK Or _
               response.StatusCode = System.Net.HttpStatusCode.Unauthorized Then
                actual = True
            End If
            response.GetResponseStream.Close()
        Catch ex As System.Net.WebException
            ' A 401 reply arrives as a WebException with ProtocolError, so its status is checked
            ' here too; other failures leave the result False.
            If ex.Status = System.Net.WebExceptionStatus.ProtocolError Then
                Dim errres As System.Net.HttpWebResponse = _
                CType(ex.Response, System.Net.HttpWebResponse)
                If errres.StatusCode = System.Net.HttpStatusCode.OK Or _
                   errres.StatusCode = System.Net.HttpStatusCode.Unauthorized Then
                    actual = True
                End If
                errres.Close()
            End If
        Finally
            If response IsNot Nothing Then
                response.Close()
                response = Nothing
            End If
            If request IsNot Nothing Then
                request = Nothing
            End If
        End Try
        Return actual
    End Function
#End Region

#Region "実行パス取得"
    Public Shared Function GetAssmblyDirecrtory() As String

        Dim RET As String = My.Application.Info.DirectoryPath.ToString()

        Return RET

    End Function
#End Region

#Region "上のパスを取得する"

    ''' <summary>
    ''' Goes up two levels by calling GetDirectoryName twice. For example, X\Y\Z gives X\Y, then X.
    ''' An exception shows a message and returns the empty string.
    ''' </summary>
    Public Shared Function Get_UpDir_Path(ByVal Path As String) As String

        Dim RetPath As String = ""

        Try

            Dim DirectoryPath As String = ""

            DirectoryPath = System.IO.Path.GetDirectoryName(Path)
            RetPath = System.IO.Path.GetDirectoryName(DirectoryPath)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(Get_UpDir_Path)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

        Return RetPath

    End Function

#End Region

#Region "data\epg\***.datを読み込む"

    Public Shared Function Read_dv_Program(ByVal Path_Data_Epg As String) As System.Data.DataView

        Dim cDataTable As New System.Data.DataTable
        Dim dv As System.Data.DataView = Nothing
        Dim cRow As DataRow

        Try

            cDataTable.Columns.Add(New DataColumn("FILE_NAME", GetType(String)))
            cDataTable.Columns.Add(New DataColumn("ID", GetType(String)))
            cDataTable.Columns.Add(New DataColumn("CHANNEL_FILENAME", GetType(String)))
            cDataTable.Columns.Add(New DataColumn("CHANNEL_CODE", GetType(String)))
            cDataTable.Columns.Add(New DataColumn("DATA_DATE_Y", GetType(String)))
            cDataTable.Columns.Add(New DataColumn("DATA_DATE_M", GetType(String)))
            cDataTable.Columns.Add(New DataColumn("DATA_DATE_D", GetType(String)))
            cDataTable.Columns.Add(New DataColumn("START_TIME", GetType(String)))
            cDataTable.Columns.Add(New DataColumn("END_TIME", GetType(String)))
            cDataTable.Columns.Add(New DataColumn("TITLE", GetType(String)))
            cDataTable.Columns.Add(New DataColumn("SUB_TITLE", GetType(String)))
            cDataTable.Columns.Add(New DataColumn("DETAIL", GetType(String)))
            cDataTable.Columns.Add(New DataColumn("GENRE", GetType(String)))
            cDataTable.Columns.Add(New DataColumn("GENRE_SUB", GetType(String)))
            cDataTable.Columns.Add(New DataColumn("ENCHO_FLAG", GetType(String)))
            cDataTable.Columns.Add(New DataColumn("ICON_NEWENDREP", GetType(String)))
            cDataTable.Columns.Add(New DataColumn("ICON_OTHER", GetType(String)))
            cDataTable.Columns.Add(New DataColumn("URL", GetType(String)))
            cDataTable.Columns.Add(New DataColumn("IEPG_URL", GetType(String)))
            cDataTable.Columns.Add(New DataColumn("G_CODE", GetType(String)))
            cDataTable.Columns.Add(New DataColumn("MEMO", GetType(String)))

            If System.IO.File.Exists(Path_Data_Epg) Then

                Using fs As New System.IO.FileStream(Path_Data_Epg, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Read)
                    Using reader1 As New System.IO.StreamReader(fs, enc_jis)

                        While reader1.EndOfStream = False
                            ' The data file's own name is put in front of each line as the
                            ' FILE_NAME column, so the line's fields fill the remaining columns in
                            ' order.
                            Dim Buff1 As String = System.IO.Path.GetFileName(Path_Data_Epg) & "," & reader1.ReadLine
                            Dim split1() As String = Buff1.Split(","c)
                            cRow = cDataTable.NewRow()
                            ' ItemArray fills columns from the left and converts the text to each
                            ' column's type. A line with more fields than columns raises an error,
                            ' which leaves the view Nothing.
                            cRow.ItemArray = split1
                            cDataTable.Rows.Add(cRow)
                        End While

                    End Using
                End Using

                ' The view is created only when the file exists, so a missing file returns
                ' Nothing.
                dv = New DataView(cDataTable)

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(Read_dv_Program)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

        Return dv

    End Function

#End Region

#Region "user_channel.datを読み込む"

    Public Shared Function Read_dv_UserChannel(ByVal Path_User_Channel As String) As System.Data.DataView

        Dim cDataTable As New System.Data.DataTable
        Dim dv As System.Data.DataView = Nothing
        Dim cRow As DataRow

        Try

            ' SORT is an Integer column, so a non-numeric first field fails the row conversion and
            ' the whole read.
            cDataTable.Columns.Add(New DataColumn("SORT", GetType(Integer)))
            cDataTable.Columns.Add(New DataColumn("AREA_FILENAME", GetType(String)))
            cDataTable.Columns.Add(New DataColumn("AREA_CODE", GetType(String)))
            cDataTable.Columns.Add(New DataColumn("CHANNEL_FILENAME", GetType(String)))
            cDataTable.Columns.Add(New DataColumn("CHANNEL_CODE", GetType(String)))
            cDataTable.Columns.Add(New DataColumn("CHANNEL_NUM", GetType(String)))
            cDataTable.Columns.Add(New DataColumn("CHANNEL_NAME", GetType(String)))
            cDataTable.Columns.Add(New DataColumn("REMOCON_CODE", GetType(String)))
            cDataTable.Columns.Add(New DataColumn("URL", GetType(String)))

            Using fs As New System.IO.FileStream(Path_User_Channel, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Read)
                Using reader1 As New System.IO.StreamReader(fs, enc_jis)

                    While reader1.EndOfStream = False
                        Dim Buff1 As String = reader1.ReadLine
                        Dim split1() As String = Buff1.Split(","c)
                        cRow = cDataTable.NewRow()
                        cRow.ItemArray = split1
                        cDataTable.Rows.Add(cRow)
                    End While

                End Using
            End Using

            ' The returned view has no filter yet; Main sets RowFilter on it by channel code.
            dv = New DataView(cDataTable)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(Read_dv_UserChannel)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

        Return dv

    End Function

#End Region

End Class
