' Builds a URL-encoded reservation request from the form's combo boxes and text inputs, posts it
' to the recorder's entry page, and reports the reply to the user. Make_Post_Data2_List assembles
' the body, and Post_Regist2 sends it as codepage 932 bytes and scans the reply for a "msg=" line.
' When the reply has no such line, Post_Regist2 calls Get_Success, which issues two follow-up GETs
' and discards their bodies. GetCombo and GetSelectTag pull option and select data out of HTML
' through the class fields r and m, and Make_Channel1 selects the channel combo entry for the
' current channel. Each ary_*_value list is read at the SelectedIndex of its matching combo, so
' every list must stay in the same order as its combo's items.
Imports System.Runtime.InteropServices
Imports System.Web.HttpUtility
Imports System.Text.RegularExpressions
Imports System.IO
Imports Microsoft.Win32
Imports System.Threading
Imports System.Text
Imports System.Threading.Thread
Imports System.Net
Imports System.Net.Sockets

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form


#Region " 予約送信 "

    ''' <summary>
    ''' Overwrites PostData and then appends fields in a fixed order. Each optional field is sent
    ''' only when its value list has an entry at the combo's SelectedIndex; otherwise the field is
    ''' left out of the body entirely.
    ''' </summary>
    Public Sub Make_Post_Data2_List(ByRef PostData As String, _
                                ByVal Channel_list As String, _
                                ByVal txt_Title As String, _
                                ByVal dtp_Date As String, _
                                ByVal txt_StartTime As String, _
                                ByVal txt_EndTime As String, _
                                ByVal txt_Detail As String)
        If chk_BExec.Checked Then
            PostData = "bExec=ON"
        Else
            PostData = "bExec=OFF"
        End If

        PostData = PostData & "&title_name=" & System.Web.HttpUtility.UrlEncode(txt_Title, enc_jis)

        PostData = PostData & "&detail=" & System.Web.HttpUtility.UrlEncode(txt_Detail, enc_jis)

        ' Count >= SelectedIndex + 1 means the index is inside the list. For example, with 3 genre
        ' values, index 2 passes (3 >= 3) and sends the third value, while index 3 fails and no
        ' genre field is sent.
        If ary_Genre_value.Count >= cmb_Genre.SelectedIndex + 1 And _
            ary_Genre_value.Count > 0 Then
            PostData = PostData & "&genre=" & ary_Genre_value(cmb_Genre.SelectedIndex)
        End If

        Dim i As Integer
        Dim ii As String
        Dim j As String

        'エンコードタイプ
        Select Case cmb_Enc_type.Text
            ' Maps the encode combo text to a code: R2 gives 2, TS1 or TS gives 3, TS2 gives 4,
            ' and any other text, including empty, gives 1.
            Case "R2"
                ii = "2"
            Case "TS1", "TS"
                ii = "3"
            Case "TS2"
                ii = "4"
            Case Else
                ii = "1"
        End Select
        PostData = PostData & "&enc_type=" & ii


        ' start_form is sent with an empty value and end_form=0 is appended last, so the two
        ' bracket the body.
        PostData = PostData & "&start_form="

        If ary_Broadcast_value.Count >= cmb_Broadcast.SelectedIndex + 1 And _
            ary_Broadcast_value.Count > 0 Then
            PostData = PostData & "&broadcast=" & ary_Broadcast_value(cmb_Broadcast.SelectedIndex)
        End If


        ' The Channel_list argument may be a value held in Channel_Get_RD_Data. If so, the loop
        ' swaps it for the first key that maps to it. The combo is then searched for an item equal
        ' to that name with spaces removed. If no item matches, channel_list is left out.
        If ary_Channel_list_value.Count >= cmb_Channel_list.SelectedIndex + 1 And _
           ary_Channel_list_value.Count > 0 Then
            For Each j In Channel_Get_RD_Data.Keys
                If Channel_Get_RD_Data(j) = Channel_list Then
                    Channel_list = j
                    Exit For
                End If
            Next

            For i = 0 To cmb_Channel_list.Items.Count - 1
                If cmb_Channel_list.Items.Item(i).Replace(" ", "") = Channel_list.Replace(" ", "") Then
                    ' The value is taken at the matched item's index i, not at SelectedIndex.
                    ' UrlEncode here uses its default UTF-8, and uppercasing turns escapes such as
                    ' %e3 into %E3; any letters in the value are uppercased as well.
                    PostData = PostData & "&channel_list=" & _
                        Strings.StrConv(System.Web.HttpUtility.UrlEncode(ary_Channel_list_value(i)), VbStrConv.Uppercase, 0)
                    Exit For
                End If
            Next
        End If
        '優先度
        'rec_priority=24
        If cls_Config.RD_Model_EXT = False _
            AndAlso _
            (ary_Rec_priority_value.Count >= cmb_Rec_priority.SelectedIndex + 1 And _
            ary_Rec_priority_value.Count > 0) Then
            PostData = PostData & "&rec_priority=" & ary_Rec_priority_value(cmb_Rec_priority.SelectedIndex)
        End If

        '曜日無効
        If cls_Config.RD_Model_EXT = False Then
            PostData = PostData & "&maiyoubi_type=0"

        End If

        ' CDate parses dtp_Date, which is then formatted as yyyy/MM/dd followed by the weekday
        ' name in parentheses. Weekday counts Sunday as 1, and that number indexes Weekday_Name.
        ' UrlEncode leaves "(" and ")" as they are, so they are replaced by hand. Uppercasing then
        ' turns an escape such as "%2f" for the slash into "%2F".
        PostData = PostData & "&date=" _
                            & Strings.StrConv(System.Web.HttpUtility.UrlEncode(Strings.Format(CDate(dtp_Date), "yyyy/MM/dd") & _
                                                                                "(" & _
                                                                                Weekday_Name(Weekday(CDate(dtp_Date), vbSunday)) & ")", enc_jis). _
                                                                           Replace("(", "%28").Replace(")", "%29"), vbUpperCase)


        ' The time text must contain a colon. "21:30" gives start_hour=21 and start_minute=30, but
        ' text without a colon has no element 1 and throws. The hour and minute parts are not
        ' URL-encoded.
        PostData = PostData & "&start_hour=" & txt_StartTime.Split(":"c)(0)
        PostData = PostData & "&start_minute=" & txt_StartTime.Split(":"c)(1)


        PostData = PostData & "&end_hour=" & txt_EndTime.Split(":"c)(0)
        PostData = PostData & "&end_minute=" & txt_EndTime.Split(":"c)(1)

        'DISC
        'disc=2
        If ary_Disc_value.Count >= cmb_Disc.SelectedIndex + 1 And _
            ary_Disc_value.Count > 0 Then
            PostData = PostData & "&disc=" & ary_Disc_value(cmb_Disc.SelectedIndex)
        End If

        'フォルダ
        'folder=DTV(blue) 
        If ary_Folder_value.Count >= cmb_Folder.SelectedIndex + 1 And _
            ary_Folder_value.Count > 0 Then
            ' Only the folder value is encoded with enc_jis; the other combo values are appended
            ' raw.
            PostData = PostData & "&folder=" & System.Web.HttpUtility.UrlEncode(ary_Folder_value(cmb_Folder.SelectedIndex), enc_jis)
        End If


        'vrate=128
        If ary_Vbitrate_value.Count >= cmb_Vbitrate.SelectedIndex + 1 And _
            ary_Vbitrate_value.Count > 0 Then
            PostData = PostData & "&vrate=" & ary_Vbitrate_value(cmb_Vbitrate.SelectedIndex)
        End If

        'amode=1
        If ary_Amode_value.Count >= cmb_Amode.SelectedIndex + 1 And _
            ary_Amode_value.Count > 0 Then
            PostData = PostData & "&amode=" & ary_Amode_value(cmb_Amode.SelectedIndex)
        End If
        ' Non-EXT models also get videotype_digital from the rate combo text. [TS] gives 128,
        ' [TSE] gives 2, and [VR] or any other text gives 1. This step reuses the variable ii from
        ' the encode-type step.
        If cls_Config.RD_Model_EXT = False Then
            'videotype_digital=2
            Select Case cmb_Vrate.Text
                Case "[TS]"
                    ii = "128"

                Case "[VR]"
                    ii = "1"
                Case "[TSE]"
                    ii = "2"
                Case Else
                    ii = "1"

            End Select
            PostData = PostData & "&videotype_digital=" & ii

            ' videomode_digital repeats the value already sent as vrate. It is sent empty when the
            ' bitrate combo is disabled, and audiomode_digital follows the same rule for amode.
            If cmb_Vbitrate.Enabled = True Then
                If ary_Vbitrate_value.Count >= cmb_Vbitrate.SelectedIndex + 1 And _
                    ary_Vbitrate_value.Count > 0 Then
                    PostData = PostData & "&videomode_digital=" & ary_Vbitrate_value(cmb_Vbitrate.SelectedIndex)
                End If
            Else
                PostData = PostData & "&videomode_digital="
            End If
            'audiomode_digital=
            If cmb_Amode.Enabled = True Then
                If ary_Amode_value.Count >= cmb_Amode.SelectedIndex + 1 And _
                    ary_Amode_value.Count > 0 Then
                    PostData = PostData & "&audiomode_digital=" & ary_Amode_value(cmb_Amode.SelectedIndex)
                End If
            Else
                PostData = PostData & "&audiomode_digital="
            End If

        End If

        ' On EXT models, aspect and the two chapter fields are sent only while their combos are
        ' visible and their value lists pass the index check.
        If cls_Config.RD_Model_EXT Then
            'aspect=0
            If cmb_Aspect.Visible AndAlso _
                (ary_Aspect_value.Count >= cmb_Aspect.SelectedIndex + 1 And _
                ary_Aspect_value.Count > 0) Then
                PostData = PostData & "&aspect=" & ary_Aspect_value(cmb_Aspect.SelectedIndex)
            End If

            'bAudioAutoChapter=0
            If cmb_BAudioAutoChapter.Visible AndAlso _
                (ary_BAudioAutoChapter_value.Count >= cmb_BAudioAutoChapter.SelectedIndex + 1 And _
                ary_BAudioAutoChapter_value.Count > 0) Then
                PostData = PostData & "&bAudioAutoChapter=" & ary_BAudioAutoChapter_value(cmb_BAudioAutoChapter.SelectedIndex)
            End If

            'bDvdAutoChapter=0
            If cmb_BDvdAutoChapter.Visible AndAlso _
                (ary_BDvdAutoChapter_value.Count >= cmb_BDvdAutoChapter.SelectedIndex + 1 And _
                ary_BDvdAutoChapter_value.Count > 0) Then
                PostData = PostData & "&bDvdAutoChapter=" & ary_BDvdAutoChapter_value(cmb_BDvdAutoChapter.SelectedIndex)
            End If

        End If
        ' auto_delete, edge_left, MagicChapter and CM_Chapter are sent only when RD_Model_EXT is
        ' False.
        If cls_Config.RD_Model_EXT = False Then
            'auto_delete=2
            If ary_Auto_delete_value.Count >= cmb_Auto_delete.SelectedIndex + 1 And _
                ary_Auto_delete_value.Count > 0 Then
                PostData = PostData & "&auto_delete=" & ary_Auto_delete_value(cmb_Auto_delete.SelectedIndex)
            End If

            'edge_left=
            If ary_Edge_left_value.Count >= cmb_Edge_left.SelectedIndex + 1 And _
                ary_Edge_left_value.Count > 0 Then
                PostData = PostData & "&edge_left=" & ary_Edge_left_value(cmb_Edge_left.SelectedIndex)
            End If

            If ary_MagicChapter_value.Count >= cmb_MagicChapter.SelectedIndex + 1 And _
                ary_MagicChapter_value.Count > 0 Then
                PostData = PostData & "&MagicChapter=" & ary_MagicChapter_value(cmb_MagicChapter.SelectedIndex)
            End If

            If ary_CM_Chapter_value.Count >= cmb_CM_Chapter.SelectedIndex + 1 And _
                ary_CM_Chapter_value.Count > 0 Then
                PostData = PostData & "&CM_Chapter=" & ary_CM_Chapter_value(cmb_CM_Chapter.SelectedIndex)
            End If
        End If
        'dvdr=0
        If ary_Dvdr_value.Count >= cmb_Dvdr.SelectedIndex + 1 And _
            ary_Dvdr_value.Count > 0 Then
            PostData = PostData & "&dvdr=" & ary_Dvdr_value(cmb_Dvdr.SelectedIndex)
        End If

        'lVoice=0
        If ary_LVoice_value.Count >= cmb_LVoice.SelectedIndex + 1 And _
            ary_LVoice_value.Count > 0 Then
            PostData = PostData & "&lVoice=" & ary_LVoice_value(cmb_LVoice.SelectedIndex)
        End If

        'bAutoChapter=0
        If ary_BAutoChapter_value.Count >= cmb_BAutoChapter.SelectedIndex + 1 And _
            ary_BAutoChapter_value.Count > 0 Then
            PostData = PostData & "&bAutoChapter=" & ary_BAutoChapter_value(cmb_BAutoChapter.SelectedIndex)
        End If


        ' channel_no uses the combo's current SelectedIndex, so it can differ from channel_list,
        ' which came from the name match above.
        If ary_Channel_list_value.Count >= cmb_Channel_list.SelectedIndex + 1 And _
           ary_Channel_list_value.Count > 0 Then
            PostData = PostData & "&channel_no=" & _
                Strings.StrConv(System.Web.HttpUtility.UrlEncode(ary_Channel_list_value(cmb_Channel_list.SelectedIndex)), VbStrConv.Uppercase, 0)
        End If

        ' These trailing fields always carry the same constant values whatever is selected on the
        ' form.
        PostData = PostData & "&dtv_sid=0&dtv_nid=0&net_link=0&add_ch_text=&add_ch_value=&sport_ext_submit=5&title_link_submit=2"
        PostData = PostData & "&end_form=0"


    End Sub

    ''' <summary>
    ''' When flg_List is True, a successful post shows no message and leaves the form open. Any
    ''' error message from the reply is still shown.
    ''' </summary>
    Public Sub Post_Regist2(ByVal PostData As String, Optional ByVal flg_List As Boolean = False)
        Dim byteArray As Byte()
        Dim ary_str As Array
        Dim flg_Error As Boolean
        byteArray = System.Text.Encoding.GetEncoding(932).GetBytes(PostData)


        '-----------------------------------
        'Post実行
        '-----------------------------------
        Dim str_Result As String
        Dim tempStr As String
        str_Result = ""
        Try
            byteArray = System.Text.Encoding.GetEncoding(932).GetBytes(PostData)

            ' rd_connect returns the Authorization header value for this path and method. It is
            ' stored in the shared Auth field and added to the request only when it is not empty.
            Auth = rd_connect(RootPath & "/" & pgno & "/entry.htm", "POST")
            webreq = DirectCast(HttpWebRequest.Create("http://" & SERVER & RootPath & "/" & pgno & "/entry.htm"), HttpWebRequest)
            webreq.Method = "POST"
            webreq.ContentType = ContentType
            webreq.KeepAlive = True
            ' The timeout is 300000 ms, which is five minutes.
            webreq.Timeout = 300000
            webreq.Headers.Add(HttpRequestHeader.Pragma, "no-cache")

            webreq.Headers.Add(HttpRequestHeader.Cookie, "iepg_open_win=OFF")

            webreq.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows XP)"
            webreq.Referer = "http://" & SERVER & RootPath & "/" & pgno & "/rsvinfo.htm"

            If Auth <> "" Then
                webreq.Headers.Add(HttpRequestHeader.Authorization, Auth)
            End If
            ' ContentLength must be the byte count of the codepage 932 encoding, not the string
            ' length, because Japanese characters take more than one byte.
            webreq.ContentLength = byteArray.Length

            ' The request body is written and the stream closed before GetResponse is called. The
            ' whole reply is then read as text with enc_jis.
            Using rs As Stream = webreq.GetRequestStream()
                rs.Write(byteArray, 0, byteArray.Length)
                rs.Close()

                Using res As HttpWebResponse = CType(webreq.GetResponse(), HttpWebResponse)  '<-- FAST RESPONSE １回目のResponse
                    '-----------------------------------
                    '結果
                    '-----------------------------------
                    Using resStream As Stream = res.GetResponseStream()
                        Using sr1 As New StreamReader(resStream, enc_jis)
                            str_Result = sr1.ReadToEnd()
                        End Using
                    End Using
                End Using
            End Using
            ' Only the first reply line containing "msg=" is handled. It is shown after removing
            ' "msg=", semicolons and double quotes, with each literal \r\n turned into a real line
            ' break.
            ary_str = Strings.Split(str_Result, vbCrLf)
            tempStr = ""
            flg_Error = False
            For Each tempStr In ary_str
                If InStr(tempStr, "msg=") > 0 Then
                    MessageBox.Show(tempStr.Replace("msg=", "").Replace("\r\n", vbCrLf).Replace(";", "").Replace(Chr(34), ""), "登録結果", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    ' Any msg= line sets flg_Error, even one that reports success, so Get_Success
                    ' is skipped in that case. The form closes only when the message contains one
                    ' of the phrases for a duplicate, manual mode, a mismatch with the unit, or
                    ' successful registration.
                    flg_Error = True
                    If InStr(tempStr, "重複") > 0 Then
                        Me.Close()
                    End If

                    If InStr(tempStr, "マニュアル") > 0 Then
                        Me.Close()
                    End If
                    If InStr(tempStr, "本体と一致しません") > 0 Then
                        Me.Close()
                    End If
                    If InStr(tempStr, "正常に登録できました") > 0 Then
                        Me.Close()
                    End If
                    If InStr(tempStr, "正常に登録されました") > 0 Then
                        Me.Close()
                    End If
                    Exit For
                End If
            Next

            ' A reply with no msg= line is taken as success.
            If Not flg_Error Then
                Get_Success()
                If Not flg_List Then
                    MessageBox.Show("正常に登録されました", "登録結果", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ' Any failure here is logged and shown to the user. The form stays open.
            Write_Error("Post_Regist2", ex.Message)
            MessageBox.Show("登録できませんでした" & vbCrLf & ex.Message, "登録結果", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    ''' <summary>
    ''' Sends a GET to a title page and then to a program page, opening each response stream and
    ''' closing it without reading. Each URL is written to RESERVE_RD_POST_LOG.txt, followed by a
    ''' masked Authorization line or an empty line. Both paths are the same for RD_Model 0, 1 and 2.
    ''' For any other model they stay empty, so the requests go to the server root. The shared
    ''' webreq and Auth fields are overwritten, and every exception is swallowed, so a failure here
    ''' never changes the registration result the caller reports.
    ''' </summary>
    Private Sub Get_Success()
        Dim sv_url As String
        Dim pg_url As String
        sv_url = ""
        pg_url = ""
        Try
            Select Case cls_Config.RD_Model
                Case 0
                    sv_url = "/title/b_title.htm"
                    pg_url = "/program/0/program.htm"
                Case 1, 2
                    sv_url = "/title/b_title.htm"
                    pg_url = "/program/0/program.htm"
            End Select
            WriteText(SERVER & sv_url, "\RESERVE_RD_POST_LOG.txt", True, False)
            Auth = rd_connect(sv_url, "GET")
            WriteText(If(Auth <> "", "Authorization: ****", ""), "\RESERVE_RD_POST_LOG.txt", True, False)
            webreq = DirectCast(HttpWebRequest.Create("http://" & SERVER & sv_url), HttpWebRequest)
            webreq.Method = "GET"
            webreq.ContentType = ContentType
            webreq.KeepAlive = True
            webreq.Timeout = 300000
            webreq.Headers.Add(HttpRequestHeader.Pragma, "no-cache")
            webreq.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows XP)"
            webreq.Referer = "http://" & SERVER & "/"
            Using res As HttpWebResponse = CType(webreq.GetResponse(), HttpWebResponse)
                Using resStream As Stream = res.GetResponseStream()
                End Using
            End Using

            WriteText(SERVER & pg_url, "\RESERVE_RD_POST_LOG.txt", True, False)
            Auth = rd_connect(pg_url, "GET")
            WriteText(If(Auth <> "", "Authorization: ****", ""), "\RESERVE_RD_POST_LOG.txt", True, False)
            webreq = DirectCast(HttpWebRequest.Create("http://" & SERVER & pg_url), HttpWebRequest)
            webreq.Method = "GET"
            webreq.ContentType = ContentType
            webreq.KeepAlive = True
            webreq.Timeout = 300000
            webreq.Headers.Add(HttpRequestHeader.Pragma, "no-cache")
            webreq.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows XP)"
            webreq.Referer = "http://" & SERVER & "/"
            Using res As HttpWebResponse = CType(webreq.GetResponse(), HttpWebResponse)
                Using resStream As Stream = res.GetResponseStream()
                End Using
            End Using
        Catch ex As Exception
        End Try
    End Sub

    '-----------------------------------
    'コンボボックスにvalueとlabelを設定
    '-----------------------------------
    Private Sub GetCombo(ByVal str As String, ByRef display As String, ByRef value As String)
        ' Both outputs are cleared first, so a string with no option tag yields two empty strings.
        Try
            display = ""
            value = ""
            ' The match ignores case and lets "." span newlines. The value stops at a quote,
            ' whitespace or "^". Because the leading .* is greedy, a string holding several
            ' options yields the last one. For example, <OPTION value="12">Label</OPTION> gives
            ' value "12" and display "Label".
            r = New Regex(".*<(option|OPTION)\svalue\s*=\s*""*(?<value>[^""^\s]*)""*.*>(?<display>.*)</(option|OPTION)>.*", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            m = r.Match(str)

            If m.Success Then
                display = m.Groups("display").Value.Trim()
                value = m.Groups("value").Value.Trim()
            End If

        Catch ex As Exception
            Write_Error("GetCombo", ex.Message)

        End Try

    End Sub

    '-----------------------------------
    'selectタグのNAMEを取得
    '-----------------------------------
    Private Sub GetSelectTag(ByVal str As String, ByRef name As String)
        ' name is not cleared, so when there is no match the caller's value is kept. Errors are
        ' logged and the value is left as it was.
        Try
            ' The greedy .* before "name" makes the match use the last "name" after "<select" in
            ' the string.
            r = New Regex(".*<(select|SELECT).*name\s*=\s*""*(?<name>[^""^\s]*)""*.*>.*", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            m = r.Match(str)

            If m.Success Then
                name = m.Groups("name").Value.Trim()
            End If


        Catch ex As Exception
            Write_Error("GetSelectTag", ex.Message)

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Resolves the current channel's display name in up to three steps. First it looks the name up
    ''' in Channel_Data. If that gives an empty string, it uses the first Channel_Get_RD_Data key
    ''' whose value equals Current_ChannelCD. If that also fails, it uses Current_Channel as it
    ''' stands.
    ''' </summary>
    Private Sub Make_Channel1()
        Dim i As Integer = 0
        Dim str As String = ""
        Try

            str = Channel_Data(Current_Channel)
            If str = "" Then
                For Each keyData As String In Channel_Get_RD_Data.Keys
                    If Channel_Get_RD_Data(keyData) = Current_ChannelCD Then
                        str = keyData
                        Exit For
                    End If
                Next
            End If
            If str = "" Then
                str = Current_Channel
            End If
            ' Items are compared with spaces removed. If no item matches, the combo's selection is
            ' left unchanged.
            For i = 0 To cmb_Channel_list.Items.Count - 1
                If cmb_Channel_list.Items.Item(i).Replace(" ", "") = str.Replace(" ", "") Then
                    cmb_Channel_list.SelectedIndex = i
                    Exit For

                End If
            Next


        Catch ex As Exception
            Write_Error("Make_Channel1", ex.Message)

        End Try

    End Sub


End Class
