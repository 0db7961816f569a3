' Builds a form-encoded recording-reservation request from the form's controls, posts it to the
' server's entry.htm page, and reports the reply to the user. Make_Post_Data1 reads every value
' from the controls. Make_Post_Data1_List takes channel, title, date, times and detail as strings
' but still reads the other settings from the combo boxes. Either one fills the ByRef string that
' Post_Regist1 then sends. Each combo box is paired with a parallel ary_*_value list indexed by
' SelectedIndex, and Post_Regist1 depends on the shared fields SERVER, RootPath, pgno, ContentType
' and enc_jis being set before it runs.
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Text
Imports System.Net
Imports System.Web

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

#Region "メンバー定義"
#End Region
#Region "クラス定義"
#End Region
#Region "データ設定"
    ''' <summary>
    ''' Overwrites PostData with a complete body. Fields are appended in a fixed order, and the last
    ''' one is always end_form=0.
    ''' </summary>
    Public Sub Make_Post_Data1(ByRef PostData As String)
        Dim Enc_type As String = ""

        ' gcode_name begins the string so the body has no leading ampersand. bExec is ON when the
        ' box is checked and empty otherwise.
        If chk_BExec.Checked = True Then
            PostData = "gcode_name=" & "&bExec=ON"
        Else
            PostData = "gcode_name=" & "&bExec="
        End If
        PostData = PostData & "&title_name=" & HttpUtility.UrlEncode(txt_Title.Text, enc_jis)

        ' The combo's SelectedIndex picks the matching entry in the parallel value list. StrConv
        ' uppercases the whole encoded value, which turns lowercase escapes such as %2f into %2F.
        If ary_Channel_list_value.Count >= cmb_Channel_list.SelectedIndex + 1 And ary_Channel_list_value.Count > 0 Then
            PostData = PostData & "&channel=" & StrConv(HttpUtility.UrlEncode(ary_Channel_list_value(cmb_Channel_list.SelectedIndex)), VbStrConv.Uppercase)

        End If
        ' In week mode the date comes ready-made from the cmb_Date1 value list. Otherwise it is
        ' built from the date picker.
        If rbo_Week.Checked = True Then
            If ary_Date1_value.Count >= cmb_Date1.SelectedIndex + 1 And ary_Date1_value.Count > 0 Then
                PostData = PostData & "&date=" & HttpUtility.UrlEncode(ary_Date1_value(cmb_Date1.SelectedIndex), enc_jis)
            End If
        Else
            ' The date becomes yyyy/MM/dd followed by a weekday name in parentheses. Weekday with
            ' vbSunday returns 1 for Sunday through 7 for Saturday, and that number indexes
            ' Weekday_Name. HttpUtility.UrlEncode leaves parentheses as they are, so they are
            ' escaped by hand before the whole string is uppercased.
            PostData = PostData & "&date=" & StrConv(HttpUtility.UrlEncode(Format(dtp_Date.Value, "yyyy/MM/dd") & "(" & Weekday_Name(Weekday(dtp_Date.Value, vbSunday)) & ")", enc_jis).Replace("(", "%28").Replace(")", "%29"), VbStrConv.Uppercase)

        End If
        ' Maps the combo text to a code: "R1" gives 1 and "R2" gives 2. Any other text also gives
        ' 1, so enc_type is always sent while the combo is visible.
        If cmb_Enc_type.Visible = True Then
            Select Case cmb_Enc_type.Text
                Case "R1"
                    Enc_type = "1"
                Case "R2"
                    Enc_type = "2"
                Case Else
                    Enc_type = "1"
            End Select
            PostData = PostData & "&enc_type=" & Enc_type
        End If
        ' The folder field is sent only while its combo is shown.
        If cmb_Folder.Visible = True Then
            If ary_Folder.Count >= cmb_Folder.SelectedIndex + 1 And ary_Folder.Count > 0 Then
                PostData = PostData & "&folder=" & HttpUtility.UrlEncode(ary_Folder(cmb_Folder.SelectedIndex), enc_jis)
            End If
        End If
        ' Both time boxes must hold "hour:minute". For example, "21:30" yields
        ' start_hour=21&start_minute=30. Text without a colon makes index (1) throw.
        PostData = PostData & "&start_hour=" & Me.txt_StartTime.Text.Split(":")(0)
        PostData = PostData & "&start_minute=" & Me.txt_StartTime.Text.Split(":")(1)
        PostData = PostData & "&end_hour=" & Me.txt_EndTime.Text.Split(":")(0)
        PostData = PostData & "&end_minute=" & Me.txt_EndTime.Text.Split(":")(1)
        ' Disc through lVoice are sent whenever their value list has entries. These values are
        ' appended exactly as stored, without URL encoding.
        If ary_Disc_value.Count >= cmb_Disc.SelectedIndex + 1 And ary_Disc_value.Count > 0 Then
            PostData = PostData & "&disc=" & ary_Disc_value(cmb_Disc.SelectedIndex)
        End If
        If ary_Vrate_value.Count >= cmb_Vrate.SelectedIndex + 1 And ary_Vrate_value.Count > 0 Then
            PostData = PostData & "&vrate=" & ary_Vrate_value(cmb_Vrate.SelectedIndex)
        End If
        If ary_Amode_value.Count >= cmb_Amode.SelectedIndex + 1 And ary_Amode_value.Count > 0 Then
            PostData = PostData & "&amode=" & ary_Amode_value(cmb_Amode.SelectedIndex)
        End If
        If ary_Genre_value.Count >= cmb_Genre.SelectedIndex + 1 And ary_Genre_value.Count > 0 Then
            PostData = PostData & "&genre=" & ary_Genre_value(cmb_Genre.SelectedIndex)
        End If
        If ary_Dvdr_value.Count >= cmb_Dvdr.SelectedIndex + 1 And ary_Dvdr_value.Count > 0 Then
            PostData = PostData & "&dvdr=" & ary_Dvdr_value(cmb_Dvdr.SelectedIndex)
        End If
        If ary_LVoice_value.Count >= cmb_LVoice.SelectedIndex + 1 And ary_LVoice_value.Count > 0 Then
            PostData = PostData & "&lVoice=" & ary_LVoice_value(cmb_LVoice.SelectedIndex)
        End If
        ' The chapter, aspect and performance fields are included only for combos that are
        ' currently visible.
        If cmb_BVPerform.Visible = True Then
            If ary_BVPerform_value.Count >= cmb_BVPerform.SelectedIndex + 1 And ary_BVPerform_value.Count > 0 Then
                PostData = PostData & "&bVPerform=" & ary_BVPerform_value(cmb_BVPerform.SelectedIndex)
            End If
        End If
        If cmb_BAutoChapter.Visible = True Then
            If ary_BAutoChapter_value.Count >= cmb_BAutoChapter.SelectedIndex + 1 And ary_BAutoChapter_value.Count > 0 Then
                PostData = PostData & "&bAutoChapter=" & ary_BAutoChapter_value(cmb_BAutoChapter.SelectedIndex)
            End If
        End If
        If cmb_MagicChapter.Visible = True Then
            If ary_MagicChapter_value.Count >= cmb_MagicChapter.SelectedIndex + 1 And ary_MagicChapter_value.Count > 0 Then
                PostData = PostData & "&MagicChapter=" & ary_MagicChapter_value(cmb_MagicChapter.SelectedIndex)
            End If
        End If
        If cmb_CM_Chapter.Visible = True Then
            If ary_CM_Chapter_value.Count >= cmb_CM_Chapter.SelectedIndex + 1 And ary_CM_Chapter_value.Count > 0 Then
                PostData = PostData & "&CM_Chapter=" & ary_CM_Chapter_value(cmb_CM_Chapter.SelectedIndex)
            End If
        End If
        If cmb_Aspect.Visible = True Then
            If ary_Aspect_value.Count >= cmb_Aspect.SelectedIndex + 1 And ary_Aspect_value.Count > 0 Then
                PostData = PostData & "&aspect=" & ary_Aspect_value(cmb_Aspect.SelectedIndex)
            End If
        End If
        If cmb_BAudioAutoChapter.Visible = True Then
            If ary_BAudioAutoChapter_value.Count >= cmb_BAudioAutoChapter.SelectedIndex + 1 And ary_BAudioAutoChapter_value.Count > 0 Then
                PostData = PostData & "&bAudioAutoChapter=" & ary_BAudioAutoChapter_value(cmb_BAudioAutoChapter.SelectedIndex)
            End If
        End If
        If cmb_BDvdAutoChapter.Visible = True Then
            If ary_BDvdAutoChapter_value.Count >= cmb_BDvdAutoChapter.SelectedIndex + 1 And ary_BDvdAutoChapter_value.Count > 0 Then
                PostData = PostData & "&bDvdAutoChapter=" & ary_BDvdAutoChapter_value(cmb_BDvdAutoChapter.SelectedIndex)
            End If
        End If
        ' The detail text is encoded like the title. The digital-TV and link fields are always
        ' sent as zero or empty.
        PostData = PostData & "&detail=" & HttpUtility.UrlEncode(txt_Detail.Text, enc_jis)
        PostData = PostData & "&dtv_sid=" & "0" & "&dtv_nid=" & "0" & "&net_link=" & "0" & "&add_ch_text=" & "&add_ch_value="

        PostData = PostData & "&end_form=0"

    End Sub
    ''' <summary>
    ''' Variant for a list entry, where the schedule comes from strings rather than from the
    ''' controls. Inside this method the names txt_Title, dtp_Date, txt_StartTime, txt_EndTime and
    ''' txt_Detail refer to these string parameters, which shadow the form controls of the same
    ''' name.
    ''' </summary>
    Public Sub Make_Post_Data1_List(ByRef PostData As String, ByVal Channel_list As String, ByVal txt_Title As String, ByVal dtp_Date As String, ByVal txt_StartTime As String, ByVal txt_EndTime As String, ByVal txt_Detail As String)
        Dim Enc_type As String = ""
        If chk_BExec.Checked = True Then
            PostData = "gcode_name=" & "&bExec=ON"
        Else
            PostData = "gcode_name=" & "&bExec="
        End If
        ' Encodes the title parameter with enc_jis, as the single-entry variant does.
        PostData = PostData & "&title_name=" & HttpUtility.UrlEncode(txt_Title, enc_jis)

        ' The guard still checks the combo's current selection, but the loops below pick the
        ' channel by name instead.
        If ary_Channel_list_value.Count >= cmb_Channel_list.SelectedIndex + 1 And ary_Channel_list_value.Count > 0 Then
            ' Reverse lookup: if the channel string equals a value in Channel_Get_RD_Data, it is
            ' replaced by that entry's key. If nothing matches, the original string is kept.
            For Each Key_Channel_type As String In Channel_Get_RD_Data.Keys
                If Channel_Get_RD_Data.Item(Key_Channel_type) = Channel_list Then
                    Channel_list = Key_Channel_type
                    Exit For
                End If
            Next
            ' Compares against the combo items with spaces removed on both sides, so "BS 1"
            ' matches "BS1". The matching item's index selects the value to send. If no item
            ' matches, no channel field is added.
            For i As Integer = 0 To cmb_Channel_list.Items.Count - 1
                If cmb_Channel_list.Items(i).Replace(" ", "") = Channel_list.Replace(" ", "") Then
                    PostData = PostData & "&channel=" & StrConv(HttpUtility.UrlEncode(ary_Channel_list_value(i)), VbStrConv.Uppercase)
                    Exit For
                End If
            Next
        End If
        ' The date string is parsed with CDate and formatted exactly like the date-picker path.
        ' There is no week-mode branch here.
        PostData = PostData & "&date=" & StrConv(HttpUtility.UrlEncode(Format(CDate(dtp_Date), "yyyy/MM/dd") & "(" & Weekday_Name(Weekday(CDate(dtp_Date), vbSunday)) & ")", enc_jis).Replace("(", "%28").Replace(")", "%29"), VbStrConv.Uppercase)

        If cmb_Enc_type.Visible = True Then
            Select Case cmb_Enc_type.Text
                Case "R1"
                    Enc_type = "1"
                Case "R2"
                    Enc_type = "2"
                Case Else
                    Enc_type = "1"
            End Select
            PostData = PostData & "&enc_type=" & Enc_type
        End If
        If cmb_Folder.Visible = True Then
            If ary_Folder.Count >= cmb_Folder.SelectedIndex + 1 And ary_Folder.Count > 0 Then
                PostData = PostData & "&folder=" & HttpUtility.UrlEncode(ary_Folder(cmb_Folder.SelectedIndex), enc_jis)
            End If
        End If
        ' The time parameters follow the same "hour:minute" rule as in Make_Post_Data1.
        PostData = PostData & "&start_hour=" & txt_StartTime.Split(":")(0)
        PostData = PostData & "&start_minute=" & txt_StartTime.Split(":")(1)
        PostData = PostData & "&end_hour=" & txt_EndTime.Split(":")(0)
        PostData = PostData & "&end_minute=" & txt_EndTime.Split(":")(1)
        If ary_Disc_value.Count >= cmb_Disc.SelectedIndex + 1 And ary_Disc_value.Count > 0 Then
            PostData = PostData & "&disc=" & ary_Disc_value(cmb_Disc.SelectedIndex)
        End If
        If ary_Vrate_value.Count >= cmb_Vrate.SelectedIndex + 1 And ary_Vrate_value.Count > 0 Then
            PostData = PostData & "&vrate=" & ary_Vrate_value(cmb_Vrate.SelectedIndex)
        End If
        If ary_Amode_value.Count >= cmb_Amode.SelectedIndex + 1 And ary_Amode_value.Count > 0 Then
            PostData = PostData & "&amode=" & ary_Amode_value(cmb_Amode.SelectedIndex)
        End If
        If ary_Genre_value.Count >= cmb_Genre.SelectedIndex + 1 And ary_Genre_value.Count > 0 Then
            PostData = PostData & "&genre=" & ary_Genre_value(cmb_Genre.SelectedIndex)
        End If
        If ary_Dvdr_value.Count >= cmb_Dvdr.SelectedIndex + 1 And ary_Dvdr_value.Count > 0 Then
            PostData = PostData & "&dvdr=" & ary_Dvdr_value(cmb_Dvdr.SelectedIndex)
        End If
        If ary_LVoice_value.Count >= cmb_LVoice.SelectedIndex + 1 And ary_LVoice_value.Count > 0 Then
            PostData = PostData & "&lVoice=" & ary_LVoice_value(cmb_LVoice.SelectedIndex)
        End If
        If cmb_BVPerform.Visible = True Then
            If ary_BVPerform_value.Count >= cmb_BVPerform.SelectedIndex + 1 And ary_BVPerform_value.Count > 0 Then
                PostData = PostData & "&bVPerform=" & ary_BVPerform_value(cmb_BVPerform.SelectedIndex)
            End If
        End If
        If cmb_BAutoChapter.Visible = True Then
            If ary_BAutoChapter_value.Count >= cmb_BAutoChapter.SelectedIndex + 1 And ary_BAutoChapter_value.Count > 0 Then
                PostData = PostData & "&bAutoChapter=" & ary_BAutoChapter_value(cmb_BAutoChapter.SelectedIndex)
            End If
        End If
        If cmb_MagicChapter.Visible = True Then
            If ary_MagicChapter_value.Count >= cmb_MagicChapter.SelectedIndex + 1 And ary_MagicChapter_value.Count > 0 Then
                PostData = PostData & "&MagicChapter=" & ary_MagicChapter_value(cmb_MagicChapter.SelectedIndex)
            End If
        End If
        If cmb_CM_Chapter.Visible = True Then
            If ary_CM_Chapter_value.Count >= cmb_CM_Chapter.SelectedIndex + 1 And ary_CM_Chapter_value.Count > 0 Then
                PostData = PostData & "&CM_Chapter=" & ary_CM_Chapter_value(cmb_CM_Chapter.SelectedIndex)
            End If
        End If
        If cmb_Aspect.Visible = True Then
            If ary_Aspect_value.Count >= cmb_Aspect.SelectedIndex + 1 And ary_Aspect_value.Count > 0 Then
                PostData = PostData & "&aspect=" & ary_Aspect_value(cmb_Aspect.SelectedIndex)
            End If
        End If
        If cmb_BAudioAutoChapter.Visible = True Then
            If ary_BAudioAutoChapter_value.Count >= cmb_BAudioAutoChapter.SelectedIndex + 1 And ary_BAudioAutoChapter_value.Count > 0 Then
                PostData = PostData & "&bAudioAutoChapter=" & ary_BAudioAutoChapter_value(cmb_BAudioAutoChapter.SelectedIndex)
            End If
        End If
        If cmb_BDvdAutoChapter.Visible = True Then
            If ary_BDvdAutoChapter_value.Count >= cmb_BDvdAutoChapter.SelectedIndex + 1 And ary_BDvdAutoChapter_value.Count > 0 Then
                PostData = PostData & "&bDvdAutoChapter=" & ary_BDvdAutoChapter_value(cmb_BDvdAutoChapter.SelectedIndex)
            End If
        End If
        ' The remaining fields match Make_Post_Data1, so both variants produce bodies with the
        ' same layout.
        PostData = PostData & "&detail=" & HttpUtility.UrlEncode(txt_Detail, enc_jis)
        PostData = PostData & "&dtv_sid=" & "0" & "&dtv_nid=" & "0" & "&net_link=" & "0" & "&add_ch_text=" & "&add_ch_value="
        PostData = PostData & "&end_form=0"

    End Sub
#End Region

#Region "REGIST"
    ''' <summary>
    ''' Sends PostData to entry.htm and shows the server's message to the user. When the reply
    ''' counts as success, it calls Get_Success and closes the form unless flg_List is set.
    ''' </summary>
    Public Sub Post_Regist1(ByVal PostData As String, Optional ByVal flg_List As Boolean = False)
        Dim Result As String
        ' Code page 932 is Shift_JIS. The body is sent as these bytes, and its length is taken
        ' from them.
        Dim data As Byte() = System.Text.Encoding.GetEncoding(932).GetBytes(PostData)
        Result = ""
        Dim Result_Lines As Array
        Dim Result_Line As String
        Dim flg_Error As Boolean

        Try
            data = System.Text.Encoding.GetEncoding(932).GetBytes(PostData)

            ' rd_connect supplies an Authorization value for the entry page. An empty result means
            ' the header is left off.
            Auth = rd_connect(RootPath + "/" & pgno & "/entry.htm", "POST")
            webreq = CType(WebRequest.Create("http://" + SERVER + RootPath & "/" & pgno & "/entry.htm"), HttpWebRequest)
            webreq.Method = "POST"

            webreq.ContentType = ContentType
            webreq.KeepAlive = True
            ' 5 * 60 * 1000 = 300000 milliseconds, a five-minute limit on the request.
            webreq.Timeout = 5 * 60 * 1000
            webreq.Headers.Add(HttpRequestHeader.Pragma, "no-cache")
            ' The cookie, user agent and a Referer pointing at rsvinfo.htm make the request look
            ' like it came from the browser form.
            webreq.Headers.Add(HttpRequestHeader.Cookie, "iepg_open_win=OFF")
            webreq.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows XP)"
            webreq.Referer = "http://" + SERVER + RootPath & "/" & pgno & "/rsvinfo.htm"
            If Auth <> "" Then
                webreq.Headers.Add(HttpRequestHeader.Authorization, Auth)

            End If
            ' ContentLength is the byte count of the encoded body, not the character count. It has
            ' to be set before GetRequestStream is called.
            webreq.ContentLength = data.Length
            Using stream As Stream = webreq.GetRequestStream
                'データを書き込む
                stream.Write(data, 0, data.Length)
                stream.Close()
                Using myHttpWebResponse As HttpWebResponse = CType(webreq.GetResponse(), HttpWebResponse)
                    Using resStream As Stream = myHttpWebResponse.GetResponseStream()
                        '受信用のStreamReaderを作成
                        Using rSr As New StreamReader(resStream, enc_jis)
                            '受信
                            Result = rSr.ReadToEnd()
                        End Using
                    End Using
                End Using
            End Using

            ' The reply is read with enc_jis and split on CRLF. The loop then scans it line by
            ' line.
            Result_Lines = Split(Result, vbCrLf)
            Result_Line = ""
            flg_Error = False
            For Each Result_Line In Result_Lines
                ' Only the first line containing "msg=" is considered. Its text is cleaned up for
                ' display: "msg=", semicolons and double quotes are removed, and literal
                ' backslash-r-backslash-n sequences become real line breaks.
                If InStr(Result_Line, "msg=") > 0 Then
                    MessageBox.Show(Result_Line.Replace("msg=", "").Replace("\r\n", vbCrLf).Replace(";", "").Replace("""", ""), "登録結果", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    ' A message containing any of four known phrases counts as non-error. Any
                    ' other message sets flg_Error.
                    If InStr(Result_Line, "正常に登録できました") > 0 Then
                        flg_Error = False
                        Exit For
                    ElseIf InStr(Result_Line, "重複") > 0 Then
                        flg_Error = False
                        Exit For
                    ElseIf InStr(Result_Line, "マニュアル") > 0 Then
                        flg_Error = False
                        Exit For
                    ElseIf InStr(Result_Line, "本体と一致しません") > 0 Then
                        flg_Error = False
                        Exit For
                    Else
                        flg_Error = True
                        Exit For
                    End If
                End If
            Next
            ' A reply with no "msg=" line also leaves flg_Error False, so it takes the success
            ' path.
            If flg_Error = False Then
                Get_Success()
                ' In list mode the form stays open so further entries can be posted.
                If flg_List = False Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ' Any network or parsing exception is logged and shown to the user. The form is left
            ' open.
            Write_Error("Post_Regist1", ex.Message)
            MessageBox.Show("登録できませんでした" & vbCrLf & ex.Message, "登録結果", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
#End Region

End Class
