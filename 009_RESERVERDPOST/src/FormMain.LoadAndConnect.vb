' Prepares the main form and talks to the recorder over HTTP to read its reservation pages. On
' load the form sets the culture and DPI scaling. If no saved combo file exists, it queries the
' recorder through Get_RD and either saves the result or reports failure, then loads the combo
' data and the reservation records. Check_Config reads the XML settings into cls_Config, creating
' a default file when none exists and recreating it when a read fails. Get_RD picks page paths by
' model, fills the shared fields RD_IP, RD_PORT, SERVER and the credentials that rd_connect reads,
' checks reachability, then hands the first page to a model-specific parser. rd_connect sends one
' raw request and turns the server's challenge into an Authorization header.
Imports System.Runtime.InteropServices
Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports System.Xml.Serialization
Imports System.Text.RegularExpressions
Imports System.Text
Imports System.Net
Imports System.Net.Sockets
Imports HTML_DECODE, HTML_DECODE.ClassMojiCode

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

#End Region

    ''' <summary>
    ''' Filled during load from the assembly directory, so it always ends with a backslash and file
    ''' names can be appended directly.
    ''' </summary>
    Public Shared Path_Data_Rec As String = "" '予約状況記録フォルダ
    Private Shared dv_Setting As DataView = Nothing 'cmb_ReckList用設定データ
    Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            '実行環境設定変更
            System.Windows.Forms.Application.CurrentCulture = System.Globalization.CultureInfo.InvariantCulture
            'DPI設定
            Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromHwnd(Me.Handle)
            Path_Data_Rec = ClassMain.GetAssmblyDirecrtory() + "\data\rec\"
            ' DPI is a scale against 96. For example, 144 dpi gives 1.5, so the form height below
            ' becomes 440 × 1.5 = 660.
            DPI = g.DpiY / 96
            g.Dispose()
            Me.Height = CInt(440 * DPI)
            cls_Config = ClassMain.cls_Config
            ' The combo cache sits beside the executable and takes its base name. For example, an
            ' executable named app.exe gives app.Form.
            ComboPath = ClassMain.GetAssmblyDirecrtory() & "\" & System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".Form"
            ' Only on first run, when there is no cache, is the recorder queried. Get_RD clears
            ' Get_Flag first, so the cache is saved only if Get_Flag is set afterwards.
            If Not System.IO.File.Exists(ComboPath) Then
                Get_RD(True)
                If Get_Flag Then
                    Save_Combo()
                Else
                    ' A failed query is fatal only when no channels were collected. Otherwise
                    ' loading goes on with whatever combo data exists.
                    If ary_Channel_list.Count = 0 Then
                        MessageBox.Show("RD情報の取得に失敗しました" & vbCrLf & _
                                        "設定がおかしいか、まだこの機種に対応していません", _
                                        "エラー", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error, _
                                        MessageBoxDefaultButton.Button1)
                        Me.Close()
                    End If
                End If
            End If
            ' Load_Combo runs on every path, whether the cache already existed, was just saved, or
            ' was not written.
            Load_Combo()
            '予約状況一覧読み込み
            dv_Reserved = ClassMain.Read_dv_Reserved(Path_Data_Rec) '予約状況読み込み
        Catch ex As Exception
            ' Errors during load are only logged and no message is shown, so the form can open
            ' partly initialised.
            ClassMain.Write_Error("FormMain_Load", ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' FormShow_Flag is set True only when a fresh default settings file is written.
    ''' </summary>
    Private Sub Check_Config(ByRef FormShow_Flag As Boolean)
        Dim config_serializer As XmlSerializer
        Try
            ' A missing file is replaced by defaults with an empty user ID and password. These are
            ' serialized from the current cls_Config object.
            If Not System.IO.File.Exists(ConfigFileName) Then
                '設定ファイルがない場合は新規作成
                cls_Config.RD_IP = "192.168.1.15"
                cls_Config.RD_Port = 80
                cls_Config.RD_UserID = ""
                cls_Config.RD_Password = ""
                config_serializer = New XmlSerializer(GetType(ClassConfig))
                Using fs As New FileStream(ConfigFileName, FileMode.Create)
                    config_serializer.Serialize(fs, cls_Config)   '書き込み

                End Using
                config_serializer = Nothing
                ' This tells the caller that a brand-new settings file was created.
                FormShow_Flag = True
            Else
                '設定ファイルがある場合
                Try
                    ' Deserializing replaces cls_Config with a new object. This uses the shared
                    ' serializer field, not the local config_serializer.
                    Using fs As New FileStream(ConfigFileName, _
                                  FileMode.OpenOrCreate, FileAccess.ReadWrite) '読込み
                        serializer = New XmlSerializer(GetType(ClassConfig))
                        cls_Config = DirectCast(serializer.Deserialize(fs), ClassConfig)
                    End Using
                Catch ex As Exception
                    '設定に不備がある場合は初期化
                    System.IO.File.Delete(ConfigFileName)
                    MessageBox.Show("データに不整合が見つかったため初期化しました。", _
                                    "データエラー", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Warning, _
                                    MessageBoxDefaultButton.Button1)
                    ' A literal is passed to the ByRef parameter, so the flag set inside the retry
                    ' does not reach the original caller.
                    Call Check_Config(False)
                End Try
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, _
                            "例外エラー発生(Check_Config)", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, _
                            MessageBoxDefaultButton.Button1)
            ClassMain.Write_Error("Check_Config", ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' FormFlag is passed through unchanged to the model-specific parser.
    ''' </summary>
    Public Sub Get_RD(ByVal FormFlag As Boolean)
        ' Get_Flag is cleared first, so any early exit or exception in this method leaves it
        ' False.
        Get_Flag = False
        Try
            RD_IP = cls_Config.RD_IP
            ' An invalid address stops the method before any logging or network use.
            If Not ClassMain.Get_IPAddress(RD_IP) Then
                MessageBox.Show("IPアドレス(ホスト名)が不正です", _
                                "エラー", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error, _
                                MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            RD_PORT = cls_Config.RD_Port.ToString
            ' An unrecognised model falls to Case Else, so RootPath and FileName1 through
            ' FileName4 keep whatever values they had before.
            Select Case cls_Config.RD_Model
                Case Is = enum_RD_Model.DBR_M190
                    RootPath = "/program"
                    FileName1 = "/b_prgrm.htm"
                    FileName2 = "/program.htm"
                    FileName3 = "/b_proginfo.htm"
                    FileName4 = "/proginfo.htm"
                Case Is = enum_RD_Model.DBR_S150
                    RootPath = "/reserve"
                    FileName1 = "/b_rsv.htm"
                    FileName2 = "/reserve.htm"
                    ' Two of the models also need a query string on the detail page path.
                    FileName3 = "/b_rsvinfo.htm?0&"
                    FileName4 = "/rsvinfo.htm"
                Case Is = enum_RD_Model.DBR_S304N
                    RootPath = "/reserve"
                    FileName1 = "/b_rsv.htm"
                    FileName2 = "/reserve.htm"
                    FileName3 = "/b_rsvinfo.htm?0&"
                    FileName4 = "/rsvinfo.htm"
                Case Else
            End Select
            ClassMain.WriteText(RootPath & FileName1, "\RESERVE_RD_POST_LOG.txt", True, False)
            ' SERVER is the host:port string used both for the Host header and for the fallback
            ' probe URL.
            SERVER = RD_IP & ":" & RD_PORT
            RD_UserName = cls_Config.RD_UserID
            RD_Password = cls_Config.RD_Password
            ' There are two reachability checks. If the direct check fails, an HTTP probe of the
            ' root URL is tried with 60000 as its limit. Either success leads to the same fetch
            ' and model-specific parse.
            If ClassMain.Net_Check(RD_IP) Then
                rd_info = get_rdinfo(FileName1, "GET", "")
                Select Case cls_Config.RD_Model
                    Case Is = enum_RD_Model.DBR_M190
                        get_rd_rsvinfo1(rd_info, FormFlag)
                    Case Is = enum_RD_Model.DBR_S150
                        get_rd_rsvinfo2(rd_info, FormFlag)
                    Case Is = enum_RD_Model.DBR_S304N
                        get_rd_rsvinfo3(rd_info, FormFlag)
                    Case Else
                End Select
            Else
                If ClassMain.Net_Check2("http://" & SERVER & "/", 60000) Then
                    rd_info = get_rdinfo(FileName1, "GET", "")
                    Select Case cls_Config.RD_Model
                        Case Is = enum_RD_Model.DBR_M190
                            get_rd_rsvinfo1(rd_info, FormFlag)
                        Case Is = enum_RD_Model.DBR_S150
                            get_rd_rsvinfo2(rd_info, FormFlag)
                        Case Is = enum_RD_Model.DBR_S304N
                            get_rd_rsvinfo3(rd_info, FormFlag)
                        Case Else
                    End Select
                Else
                    MessageBox.Show("RDに到達できませんでした。ネットワーク、設定など確認してください", _
                                    "エラー", _
                                                MessageBoxButtons.OK, _
                                                MessageBoxIcon.Error, _
                                                MessageBoxDefaultButton.Button1)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, _
                            "例外エラー発生(Get_RD)", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, _
                            MessageBoxDefaultButton.Button1)
            ClassMain.Write_Error("Get_RD", ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns a ready Authorization header line ending in CRLF, or an empty string when there is
    ''' no challenge, the scheme is unknown, or an exception occurs.
    ''' </summary>
    Private Function rd_connect(ByVal path As String, ByVal Method As String) As String
        Dim rq As String
        Dim Result As String = ""
        Dim Authorization As String = ""
        Try
            ClassMain.WriteText(SERVER, "\RESERVE_RD_POST_LOG.txt", True, False)
            ' "Connection: Close" makes the server end the stream after replying, which is what
            ' lets the receive loop below finish.
            rq = Method & " " & path & " HTTP/1.1" & vbCrLf & _
                            "Host: " & SERVER & vbCrLf & _
                            "Connection: Close" & vbCrLf & vbCrLf
            ClassMain.WriteText(rq, "\RESERVE_RD_POST_LOG.txt", True, False)
            Dim requestBytes As Byte() = enc_ascii.GetBytes(rq)
            ' IPAddress.Parse accepts only a literal IP. A host name throws, the Catch handles it,
            ' and the method returns an empty string.
            Dim ipe As New IPEndPoint(IPAddress.Parse(RD_IP), CInt(RD_PORT))
            Using socket As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                '接続
                socket.Connect(ipe)
                '送信
                socket.Send(requestBytes, requestBytes.Length, SocketFlags.None)
                ' The reply is read in 256-byte chunks. Each chunk is appended to Result after
                ' being decoded with enc_jis.
                Dim responseBytes As Byte() = New Byte(255) {}
                Dim receiveSize As Integer
                Do
                    'データ受信
                    receiveSize = socket.Receive(responseBytes, responseBytes.Length, SocketFlags.None)
                    ' A zero-byte receive means the server closed the connection, so the whole
                    ' response has been read.
                    If receiveSize = 0 Then
                        Exit Do '受信サイズが0ならデータの終端
                    End If
                    Result += enc_jis.GetString(responseBytes, 0, receiveSize)
                Loop
                'Response受信の終了
                socket.Shutdown(SocketShutdown.Both)
                'close
                socket.Close()
            End Using
            ClassMain.WriteText(Result, "\RESERVE_RD_POST_LOG.txt", True, False)
            Dim QOP As String = ""           'quality-of-protection(保護品質)
            Dim ALGORITHM As String = ""     'アルゴリズム
            Dim NONCE As String = ""         'サーバーから与えられた文字列
            Dim CNONCE As String = ""        'クライアントから与えられた文字列
            Dim NC As String = ""
            Dim NC_CNONCE As String = ""
            Dim REALM As String = ""         'realm
            Dim a0 As String = ""
            Dim a1 As String = ""
            Dim a2 As String = ""
            Dim response As String = ""
            '改行ごとに配列に
            Dim ary() As String = Split(Result, vbCrLf)
            For Each buf As String In ary
                'Authorizationが含まれていればそれを取得
                If InStr(buf.ToString, "Authorization") Or InStr(buf.ToString, "Authenticate") Then
                    '認証方式はDigest認証か
                    If InStr(buf.ToString, "Digest") Then
                        'MD5にする
                        Dim regex_auth As New System.Text.RegularExpressions.Regex( _
                                                ".*realm=""(?<1>[^""]*)"".*algorithm=""(?<2>[^""]*)"".*qop=""(?<3>[^""]*)"".*nonce=""(?<4>[^""]*)""", _
                                                System.Text.RegularExpressions.RegexOptions.Compiled)
                        '検索する文字列を指定する
                        ' realm="(minister)",algorithm=md5,qop="auth",nonce=""
                        Dim m As System.Text.RegularExpressions.Match = regex_auth.Match(buf)
                        If m.Success Then
                            REALM = m.Groups("1").Value
                            ALGORITHM = m.Groups("2").Value
                            QOP = m.Groups("3").Value
                            NONCE = m.Groups("4").Value
                            ' nc_count persists across calls and is zero-padded to eight digits.
                            ' For example, a count of 5 gives "00000005". CNONCE is the MD5 of
                            ' that string.
                            nc_count += 1
                            NC = Strings.Right("00000000" & nc_count.ToString, 8)
                            CNONCE = MD5_Hash(NC)
                        End If
                        ' HA1 is MD5 of user:realm:password and HA2 is MD5 of method:uri. The
                        ' final response is MD5 of HA1:nonce:nc:cnonce:qop:HA2.
                        a0 = RD_UserName & ":" & REALM & ":" & RD_Password
                        a1 = Method & ":" & path
                        response = MD5_Hash(a0) & ":" & NONCE & ":" & NC & ":" & CNONCE & ":" & QOP & ":" & MD5_Hash(a1)
                        response = MD5_Hash(response)
                        Authorization = "Digest " & _
                                    "username=""" & RD_UserName & """, " & _
                                    "realm=""" & REALM & """, " & _
                                    "qop=""" & QOP & """, " & _
                                    "algorithm=""" & ALGORITHM & """, " & _
                                    "uri=""" & path & """, " & _
                                    "nonce=""" & NONCE & """ , " & _
                                    "nc=""" & NC & """, " & _
                                    "cnonce=""" & CNONCE & """, " & _
                                    "response=""" & response & """" & vbCrLf
                    ElseIf InStr(buf.ToString, "Basic") Then
                        ' Basic credentials are "user:password" passed through base64cnv.
                        Authorization = "Basic " & base64cnv(RD_UserName & ":" & RD_Password) & vbCrLf
                    Else
                        ' A challenge line naming neither Digest nor Basic clears any header built
                        ' from an earlier line.
                        Authorization = ""
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, _
                            "例外エラー発生(rd_connect)", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, _
                            MessageBoxDefaultButton.Button1)
            ClassMain.Write_Error("rd_connect", ex.Message)
        End Try
        ' The header is returned even after a caught exception, so callers get whatever had been
        ' built before the failure.
        Return Authorization
    End Function
End Class
