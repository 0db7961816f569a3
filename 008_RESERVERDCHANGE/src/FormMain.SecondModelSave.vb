' Sends the reservation edited in this form to a recorder's web interface, and loads the settings
' and screen layout for it. The Save click picks Post_Save1 or Post_Save2 by cls_Config.RD_Model,
' then writes cmd_FileName to a .reget file beside the assembly. Post_Save2 builds a form-encoded
' body from combo boxes and their parallel ary_ lists, posts it to entry.htm and scans the reply
' for a msg= line; when none is found, Get_Success sends two GETs and the form closes. Get_RD sets
' RootPath, SERVER, the credentials and control visibility that the post reads, and Check_Config
' loads or creates the XML settings held in cls_Config.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
Imports System.Xml.Serialization
Imports System.Web

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the body for the second model type field by field, posts it and reports the result.
    ''' Any exception, including a time box without a colon or a failed request, lands in the outer
    ''' Catch and shows only its message, so nothing is saved.
    ''' </summary>
    Private Sub Post_Save2()

        Dim test_text As String
        Dim bytes_Post_Data As Byte()
        Dim ValueString As String
        Dim reservecheck As String
        Dim priority As String
        ' The finished body is turned into bytes with code page 932. Non-ASCII text is
        ' percent-encoded before that point, so these bytes carry the escaped form.
        Dim SendEncoding As Encoding = Encoding.GetEncoding(932)
        Dim aryHead As Array

        test_text = ""
        bytes_Post_Data = SendEncoding.GetBytes(test_text)
        ValueString = ""

        Try

            ' bExec is written first so that the body starts without a leading '&'. Every later
            ' field is appended with '&'.
            If chk_BExec.Checked = True Then
                test_text = "bExec=ON"
            Else
                test_text = "bExec=OFF"
            End If

            ' Title and detail are escaped with enc_jis, so their multibyte characters become
            ' percent escapes in that encoding.
            test_text = test_text & "&title_name=" & HttpUtility.UrlEncode(txt_Title.Text, enc_jis)
            test_text = test_text & "&detail=" & HttpUtility.UrlEncode(txt_Detail.Text, enc_jis)


            ' Each combo box is paired with an ary_ list by position. The value sent is the list
            ' item at the combo's SelectedIndex, not the visible text. When the list is empty or
            ' the index is past its end, the key is left out of the body entirely.
            If ary_Genre.Count >= cmb_Genre.SelectedIndex + 1 And ary_Genre.Count > 0 Then
                test_text = test_text & "&genre=" & ary_Genre.Item(cmb_Genre.SelectedIndex)
            End If

            ' Maps the shown encoding label to a code. For example, "TS" and "TS1" both send
            ' enc_type=3, "R2" sends 2, "TS2" sends 4, and any other text sends 1.
            Select Case cmb_Enc_type.Text
                Case "R2"
                    priority = "2"
                Case "TS1", "TS"
                    priority = "3"
                Case "TS2"
                    priority = "4"
                Case Else
                    priority = "1"
            End Select
            test_text = test_text & "&enc_type=" & priority

            ' start_form is sent empty and end_form=0 closes the set; both are fixed markers in
            ' the body.
            test_text = test_text & "&start_form="

            If ary_Broadcast.Count >= cmb_Broadcast.SelectedIndex + 1 And ary_Broadcast.Count > 0 Then
                test_text = test_text & "&broadcast=" & ary_Broadcast.Item(cmb_Broadcast.SelectedIndex)
            End If

            If ary_Channel_list.Count >= cmb_Channel_list.SelectedIndex + 1 And ary_Channel_list.Count > 0 Then
                ' The channel value is escaped with the default UrlEncode encoding, not enc_jis.
                ' It is then upper-cased so hex escapes read like %2F. The same value is sent
                ' again later as channel_no.
                test_text = test_text & "&channel_list=" & StrConv(HttpUtility.UrlEncode(ary_Channel_list.Item(cmb_Channel_list.SelectedIndex)), vbUpperCase)
            End If
            ' rec_priority, like the other RD_Model_EXT = False blocks, is sent only for the
            ' non-EXT variant. Get_RD hides these controls for EXT.
            If cls_Config.RD_Model_EXT = False Then
                If ary_Rec_priority.Count >= cmb_Rec_priority.SelectedIndex + 1 And ary_Rec_priority.Count > 0 Then
                    test_text = test_text & "&rec_priority=" & ary_Rec_priority.Item(cmb_Rec_priority.SelectedIndex)
                End If
            End If
            ' For a weekly booking, the non-EXT variant sends maiyoubi_type=1 and the list value
            ' as date1. The EXT variant sends the same list value under the key date.
            If rbo_Week.Checked = True Then
                If cls_Config.RD_Model_EXT = False Then
                    test_text = test_text & "&maiyoubi_type=1"
                    If ary_Date1.Count >= cmb_Date1.SelectedIndex + 1 And ary_Date1.Count > 0 Then
                        test_text = test_text & "&date1=" & ary_Date1.Item(cmb_Date1.SelectedIndex)
                    End If
                Else
                    If ary_Date1.Count >= cmb_Date1.SelectedIndex + 1 And ary_Date1.Count > 0 Then
                        test_text = test_text & "&date=" & ary_Date1.Item(cmb_Date1.SelectedIndex)
                    End If
                End If
            Else
                If cls_Config.RD_Model_EXT = False Then
                    test_text = test_text & "&maiyoubi_type=0"
                End If
                ' For a single date, builds "yyyy/MM/dd(weekday)" and escapes it with enc_jis.
                ' UrlEncode leaves the parentheses literal, so they are replaced with %28 and %29.
                ' The result is then upper-cased, turning for example %2f into %2F.
                test_text = test_text & "&date=" & StrConv(HttpUtility.UrlEncode(Format$(dtp_Date.Value, "yyyy/MM/dd") & "(" & Weekday_Name(Weekday(dtp_Date.Value, FirstDayOfWeek.Sunday)) & ")", enc_jis).Replace("(", "%28").Replace(")", "%29"), vbUpperCase)
            End If
            ' Each time box must hold "hours:minutes". Index 0 gives the hour and index 1 the
            ' minute; text with no colon makes index 1 throw.
            test_text = test_text & "&start_hour=" & txt_StartTime.Text.Split(":")(0)
            test_text = test_text & "&start_minute=" & txt_StartTime.Text.Split(":")(1)
            test_text = test_text & "&end_hour=" & txt_EndTime.Text.Split(":")(0)
            test_text = test_text & "&end_minute=" & txt_EndTime.Text.Split(":")(1)

            If ary_Disc.Count >= cmb_Disc.SelectedIndex + 1 And ary_Disc.Count > 0 Then
                test_text = test_text & "&disc=" & ary_Disc.Item(cmb_Disc.SelectedIndex)
            End If

            If ary_Folder.Count >= cmb_Folder.SelectedIndex + 1 And ary_Folder.Count > 0 Then
                test_text = test_text & "&folder=" & HttpUtility.UrlEncode(ary_Folder.Item(cmb_Folder.SelectedIndex), enc_jis)
            End If

            If ary_Vbitrate.Count >= cmb_Vbitrate.SelectedIndex + 1 And ary_Vbitrate.Count > 0 Then
                test_text = test_text & "&vrate=" & ary_Vbitrate.Item(cmb_Vbitrate.SelectedIndex)
            End If

            If ary_Amode.Count >= cmb_Amode.SelectedIndex + 1 And ary_Amode.Count > 0 Then
                test_text = test_text & "&amode=" & ary_Amode.Item(cmb_Amode.SelectedIndex)
            End If

            ' The priority variable is reused here for the digital video type. For example, "[TS]"
            ' sends 128, "[TSE]" sends 2, and "[VR]" or anything else sends 1.
            If cls_Config.RD_Model_EXT = False Then
                Select Case cmb_Vrate.Text
                    Case "[TS]"
                        priority = "128"
                    Case "[VR]"
                        priority = "1"
                    Case "[TSE]"
                        priority = "2"
                    Case Else
                        priority = "1"
                End Select
                test_text = test_text & "&videotype_digital=" & priority
                ' The digital mode keys repeat the vrate and amode list values. A disabled combo
                ' sends the key with an empty value. An enabled combo whose index is out of range
                ' omits the key.
                If cmb_Vbitrate.Enabled = True Then
                    If ary_Vbitrate.Count >= cmb_Vbitrate.SelectedIndex + 1 And ary_Vbitrate.Count > 0 Then
                        test_text = test_text & "&videomode_digital=" & ary_Vbitrate.Item(cmb_Vbitrate.SelectedIndex)
                    End If
                Else
                    test_text = test_text & "&videomode_digital="
                End If
                If cmb_Amode.Enabled = True Then
                    If ary_Amode.Count >= cmb_Amode.SelectedIndex + 1 And ary_Amode.Count > 0 Then
                        test_text = test_text & "&audiomode_digital=" & ary_Amode.Item(cmb_Amode.SelectedIndex)
                    End If
                Else
                    test_text = test_text & "&audiomode_digital="
                End If
            End If
            ' The EXT-only fields are sent only when their combos are visible. Get_RD makes the
            ' aspect combo visible for EXT.
            If cls_Config.RD_Model_EXT = True Then
                If cmb_Aspect.Visible = True Then
                    If ary_Aspect.Count >= cmb_Aspect.SelectedIndex + 1 And ary_Aspect.Count > 0 Then
                        test_text = test_text & "&aspect=" & ary_Aspect.Item(cmb_Aspect.SelectedIndex)
                    End If
                End If
                If cmb_BAudioAutoChapter.Visible = True Then
                    If ary_BAudioAutoChapter.Count >= cmb_BAudioAutoChapter.SelectedIndex + 1 And ary_BAudioAutoChapter.Count > 0 Then
                        test_text = test_text & "&bAudioAutoChapter=" & ary_BAudioAutoChapter.Item(cmb_BAudioAutoChapter.SelectedIndex)
                    End If
                End If
                If cmb_BDvdAutoChapter.Visible = True Then
                    If ary_BDvdAutoChapter.Count >= cmb_BDvdAutoChapter.SelectedIndex + 1 And ary_BDvdAutoChapter.Count > 0 Then
                        test_text = test_text & "&bDvdAutoChapter=" & ary_BDvdAutoChapter.Item(cmb_BDvdAutoChapter.SelectedIndex)
                    End If
                End If
            End If
            If cls_Config.RD_Model_EXT = False Then
                If ary_Auto_delete.Count >= cmb_Auto_delete.SelectedIndex + 1 And ary_Auto_delete.Count > 0 Then
                    test_text = test_text & "&auto_delete=" & ary_Auto_delete.Item(cmb_Auto_delete.SelectedIndex)
                End If

                If ary_Edge_left.Count >= cmb_Edge_left.SelectedIndex + 1 And ary_Edge_left.Count > 0 Then
                    test_text = test_text & "&edge_left=" & ary_Edge_left.Item(cmb_Edge_left.SelectedIndex)
                End If

                If ary_MagicChapter.Count >= cmb_MagicChapter.SelectedIndex + 1 And ary_MagicChapter.Count > 0 Then
                    test_text = test_text & "&MagicChapter=" & ary_MagicChapter.Item(cmb_MagicChapter.SelectedIndex)
                End If

                If ary_CM_Chapter.Count >= cmb_CM_Chapter.SelectedIndex + 1 And ary_CM_Chapter.Count > 0 Then
                    test_text = test_text & "&CM_Chapter=" & ary_CM_Chapter.Item(cmb_CM_Chapter.SelectedIndex)
                End If
            End If
            If ary_Dvdr.Count >= cmb_Dvdr.SelectedIndex + 1 And ary_Dvdr.Count > 0 Then
                test_text = test_text & "&dvdr=" & ary_Dvdr.Item(cmb_Dvdr.SelectedIndex)
            End If

            If ary_LVoice.Count >= cmb_LVoice.SelectedIndex + 1 And ary_LVoice.Count > 0 Then
                test_text = test_text & "&lVoice=" & ary_LVoice.Item(cmb_LVoice.SelectedIndex)
            End If

            If ary_BAutoChapter.Count >= cmb_BAutoChapter.SelectedIndex + 1 And ary_BAutoChapter.Count > 0 Then
                test_text = test_text & "&bAutoChapter=" & ary_BAutoChapter.Item(cmb_BAutoChapter.SelectedIndex)
            End If

            If ary_Channel_list.Count >= cmb_Channel_list.SelectedIndex + 1 And ary_Channel_list.Count > 0 Then
                test_text = test_text & "&channel_no=" & StrConv(HttpUtility.UrlEncode(ary_Channel_list.Item(cmb_Channel_list.SelectedIndex)), vbUpperCase)
            End If

            ' Fixed trailing fields that carry no user input; they are the same on every post.
            test_text = test_text & "&dtv_sid=0"
            test_text = test_text & "&dtv_nid=0"
            test_text = test_text & "&net_link=0"
            test_text = test_text & "&add_ch_text="
            test_text = test_text & "&add_ch_value="
            test_text = test_text & "&sport_ext_submit=5"
            test_text = test_text & "&title_link_submit=2"
            test_text = test_text & "&end_form=0"
            ' ContentLength below is taken from this byte array, so the body must not change after
            ' this line.
            bytes_Post_Data = SendEncoding.GetBytes(test_text)

            ' rd_connect yields the Authorization value for this path. An empty string means the
            ' header is not added.
            Auth = rd_connect(RootPath & "/" & pgno & "/entry.htm", "POST")

            ' The request goes to SERVER plus RootPath, pgno and entry.htm, with the matching
            ' rsvinfo.htm as Referer. The timeout of 300000 ms allows five minutes.
            webreq = CType(WebRequest.Create("http://" & SERVER & RootPath & "/" & pgno & "/entry.htm"), HttpWebRequest)
            webreq.Method = "POST"
            webreq.ContentType = ContentType
            webreq.KeepAlive = True
            webreq.Timeout = 300000
            webreq.Headers.Add(HttpRequestHeader.Pragma, "no-cache")
            webreq.Headers.Add(HttpRequestHeader.Cookie, "iepg_open_win=OFF")
            webreq.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows XP)"
            webreq.Referer = "http://" & SERVER & RootPath & "/" & pgno & "/rsvinfo.htm"
            If Auth <> "" Then
                webreq.Headers.Add(HttpRequestHeader.Authorization, Auth)
            End If
            webreq.ContentLength = bytes_Post_Data.Length
            Using webrequestStream As Stream = webreq.GetRequestStream
                webrequestStream.Write(bytes_Post_Data, 0, bytes_Post_Data.Length)
                ' Closing the request stream finishes the body before GetResponse is called on the
                ' same request.
                webrequestStream.Close()
                Using response As HttpWebResponse = CType(webreq.GetResponse(), HttpWebResponse)
                    Using responseStream As Stream = response.GetResponseStream()
                        ' The reply is decoded with enc_jis, the same encoding used for the
                        ' escaped fields.
                        Using sr As New StreamReader(responseStream, enc_jis)
                            ValueString = sr.ReadToEnd
                        End Using
                    End Using
                End Using
            End Using

            ' The reply is split on CRLF, and only the first line containing "msg=" is acted on
            ' because of Exit For.
            aryHead = Split(ValueString, vbNewLine)
            reservecheck = ""
            Dim Error_Flag As Boolean = False
            For Each reservecheck In aryHead
                If InStr(reservecheck, "msg=") > 0 Then
                    ' The message shown strips "msg=", semicolons and double quotes. Literal
                    ' backslash-r-backslash-n text in it becomes a real line break.
                    MessageBox.Show(reservecheck.Replace("msg=", "").Replace("\r\n", vbCrLf).Replace(";", "").Replace("""", ""), "登録結果", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Error_Flag = True
                    ' Any msg line counts as a failure. The form closes only when the message
                    ' contains one of these three phrases; otherwise it stays open so the entry
                    ' can be edited and saved again.
                    If InStr(reservecheck, "重複") > 0 Then
                        Me.Close()
                    End If
                    If InStr(reservecheck, "マニュアル") > 0 Then
                        Me.Close()
                    End If
                    If InStr(reservecheck, "本体と一致しません") > 0 Then
                        Me.Close()
                    End If
                    Exit For
                End If
            Next

            ' A reply with no msg line is treated as success. The two follow-up pages are
            ' requested, a confirmation is shown and the form closes.
            If Error_Flag = False Then
                Get_Success()
                MessageBox.Show("正常に登録されました", "登録結果", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Me.Close()
            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Requests the title page and then the program page after a successful save. Both responses
    ''' are opened and discarded unread. Every exception is swallowed, so a failure here never
    ''' reaches the user, and the success message still appears.
    ''' </summary>
    Private Sub Get_Success()
        Dim File1 As String = ""
        Dim File2 As String = ""

        Try
            ' Both model types use the same two paths. For any other RD_Model value, File1 and
            ' File2 stay empty and the requests go to the server root.
            Select Case cls_Config.RD_Model
                Case 0
                    File1 = "/title/b_title.htm"
                    File2 = "/program/0/program.htm"

                Case 1
                    File1 = "/title/b_title.htm"
                    File2 = "/program/0/program.htm"
            End Select
            ' Logs the target URL. The log records only a masked "Authorization: ****" marker when
            ' a header value exists, never the value itself.
            WriteText(SERVER & File1, "\RESERVE_RD_CHANGE_LOG.txt", True, False)
            Auth = rd_connect(File1, "GET")
            WriteText(If(Auth <> "", "Authorization: ****", ""), "\RESERVE_RD_POST_LOG.txt", True, False)

            webreq = CType(WebRequest.Create("http://" & SERVER & File1), HttpWebRequest)
            webreq.Method = "GET"
            webreq.ContentType = ContentType
            webreq.KeepAlive = True
            webreq.Timeout = 300000
            webreq.Headers.Add(HttpRequestHeader.Pragma, "no-cache")
            webreq.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows XP)"
            webreq.Referer = "http://" & SERVER & "/"
            Using response As HttpWebResponse = CType(webreq.GetResponse(), HttpWebResponse)
                Using responseStream As Stream = response.GetResponseStream()
                End Using
            End Using
            WriteText(SERVER & File2, "\RESERVE_RD_CHANGE_LOG.txt", True, False)
            Auth = rd_connect(File2, "GET")
            WriteText(If(Auth <> "", "Authorization: ****", ""), "\RESERVE_RD_POST_LOG.txt", True, False)

            webreq = CType(WebRequest.Create("http://" & SERVER & File2), HttpWebRequest)
            webreq.Method = "GET"
            webreq.ContentType = ContentType
            webreq.KeepAlive = True
            webreq.Timeout = 300000
            webreq.Headers.Add(HttpRequestHeader.Pragma, "no-cache")
            webreq.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows XP)"
            webreq.Referer = "http://" & SERVER & "/"
            Using response As HttpWebResponse = CType(webreq.GetResponse(), HttpWebResponse)
                Using responseStream As Stream = response.GetResponseStream()
                    ' Exit Sub leaves from inside the Using blocks. The response and stream are
                    ' still disposed on the way out.
                    Exit Sub
                End Using
            End Using

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The post is chosen by RD_Model, and values other than 0 or 1 post nothing. The .reget file
    ''' is written afterwards whatever the post's result was.
    ''' </summary>
    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click

        Select Case cls_Config.RD_Model

            Case 0
                Post_Save1()

            Case 1
                Post_Save2()

        End Select

        ' The file is named after the executable with a .reget extension and placed in the
        ' assembly's directory.
        Dim filePath As String = ClassMain.GetAssmblyDirecrtory() & "\" + System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".reget"

        'ファイルが既に存在しているときは削除する
        If System.IO.File.Exists(filePath) Then
            System.IO.File.Delete(filePath)
        End If

        'ファイルに書き込む
        Using sr As New System.IO.StreamWriter(filePath, False, System.Text.Encoding.GetEncoding(932))
            ' An empty cmd_FileName still leaves an empty .reget file, because the old file is
            ' deleted and a new one is created.
            If cmd_FileName <> "" Then
                sr.Write(cmd_FileName)
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Sets the host, paths and credentials that the save methods read, arranges the controls for
    ''' the model, then fetches and parses the reservation info. It stops early when the configured
    ''' address fails Get_IPAddress.
    ''' </summary>
    Public Sub Get_RD()
        Dim test_text As String = ""
        Try
            RD_IP = cls_Config.RD_IP
            If Get_IPAddress(RD_IP) = False Then
                MessageBox.Show("IPアドレス(ホスト名)が不正です", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            RD_PORT = cls_Config.RD_Port.ToString()
            Select Case cls_Config.RD_Model
                Case 0
                    RootPath = "/program"
                    FileName1 = "/b_prgrm.htm"
                    FileName2 = "/program.htm"
                    FileName3 = "/b_proginfo.htm?"
                    FileName4 = "/proginfo.htm"
                    cmb_Channel_list.Visible = True
                    cmb_Broadcast.Visible = False
                    ' Positions are scaled by DPI so that moved controls line up on scaled
                    ' displays.
                    cmb_Channel_list.Location = New Point(225 * DPI, 122 * DPI)
                    lbl_Channel.Location = New Point(170 * DPI, 126 * DPI)
                    cmb_Vbitrate.Visible = False
                    cmb_Rec_priority.Visible = False
                    lbl_Rec_priority.Visible = False
                    cmb_Auto_delete.Visible = False
                    lbl_Auto_delete.Visible = False
                    cmb_Edge_left.Visible = False
                    lbl_Edge_left.Visible = False
                    cmb_MagicChapter.Visible = False
                    lbl_MagicChapter.Visible = False
                    cmb_CM_Chapter.Visible = False
                    lbl_CM_Chapter.Visible = False
                    cmb_Amode.Location = New Point(190 * DPI, 79 * DPI)
                    cmb_Aspect.Visible = True
                    lbl_Aspect.Visible = True
                    cmb_BVPerform.Visible = True
                    lbl_BVPerform.Visible = True
                    ' The encoding list is cleared for model 0 only.
                    cmb_Enc_type.Items.Clear()
                Case 1
                    cmb_Channel_list.Visible = True
                    cmb_Broadcast.Visible = True
                    ' The EXT variant hides the controls whose fields Post_Save2 sends only for
                    ' non-EXT, and shows the aspect and BVPerform controls.
                    If cls_Config.RD_Model_EXT = True Then
                        cmb_Vrate.Visible = False
                        cmb_Rec_priority.Visible = False
                        lbl_Rec_priority.Visible = False
                        cmb_Auto_delete.Visible = False
                        lbl_Auto_delete.Visible = False
                        cmb_Edge_left.Visible = False
                        lbl_Edge_left.Visible = False
                        cmb_MagicChapter.Visible = False
                        lbl_MagicChapter.Visible = False
                        cmb_CM_Chapter.Visible = False
                        lbl_CM_Chapter.Visible = False
                        cmb_Aspect.Visible = True
                        lbl_Aspect.Visible = True
                        cmb_BVPerform.Visible = True
                        lbl_BVPerform.Visible = True
                    End If
                    RootPath = "/reserve"
                    FileName1 = "/b_rsv.htm"
                    FileName2 = "/reserve.htm"
                    FileName3 = "/b_rsvinfo.htm?"
                    FileName4 = "/rsvinfo.htm"
            End Select
            WriteText(RootPath & FileName1, "\RESERVE_RD_CHANGE_LOG.txt", True, False)
            SERVER = RD_IP & ":" & RD_PORT
            RD_UserName = cls_Config.RD_UserID
            RD_Password = cls_Config.RD_Password

            test_text = ""
            ' The reply is parsed by the model's own parser. An empty reply is treated as having
            ' no reservation.
            rd_info = get_rdinfo(FileName1, "GET", "")
            If rd_info <> "" Then
                Select Case cls_Config.RD_Model
                    Case 0
                        get_rd_rsvinfo1(rd_info)
                    Case 1
                        get_rd_rsvinfo2(rd_info)
                End Select
            Else
                MessageBox.Show("対象データがありませんでした", "", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                ' The close is queued with BeginInvoke, so it runs after this method returns
                ' rather than during it.
                Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(Get_RD)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ' The error is both shown to the user and logged, with the method name as its tag.
            Write_Error("Get_RD", ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Loads cls_Config from the XML file, or writes a default file when none exists. FormShow_Flag
    ''' is set to True only in that creation case, which tells the caller that no settings existed
    ''' before.
    ''' </summary>
    Private Sub Check_Config(ByRef FormShow_Flag As Boolean)
        Dim _xmlS As XmlSerializer

        Try
            'コンフィグファイルが無ければ作成
            If File.Exists(ConfigFileName) = False Then
                ' Only these four fields are reset. Every other field of cls_Config is serialized
                ' with whatever value it already holds.
                cls_Config.RD_IP = "192.168.1.15"
                cls_Config.RD_Port = 80
                cls_Config.RD_UserID = ""
                cls_Config.RD_Password = ""

                _xmlS = New XmlSerializer(GetType(ClassConfig))
                Using _fileS As New FileStream(ConfigFileName, FileMode.Create)
                    _xmlS.Serialize(_fileS, cls_Config)
                End Using
                _xmlS = Nothing

                FormShow_Flag = True
            Else
                Try
                    ' A file that exists but fails to deserialize is handled by the inner Catch
                    ' below.
                    Using _fileS2 As New FileStream(ConfigFileName, FileMode.OpenOrCreate, FileAccess.ReadWrite)
                        serializer = New XmlSerializer(GetType(ClassConfig))
                        cls_Config = CType(serializer.Deserialize(_fileS2), ClassConfig)

                    End Using
                Catch ex As Exception
                    ' The bad file is deleted first, so the recursive call takes the creation
                    ' branch and writes defaults. The recursion goes at most one level deep.
                    File.Delete(ConfigFileName)
                    MessageBox.Show("データに不整合が見つかったため初期化しました。", "データエラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Check_Config(False)
                End Try
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(Check_Config)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Write_Error("Check_Config", ex.Message)
        End Try

    End Sub

End Class
