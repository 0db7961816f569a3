' Loads the settings for the reservation edit form and lets it save or delete one reservation by
' sending HTTP requests to the recorder's web pages. On load, the form reads the saved presets,
' then the channel and genre mapping files, and then calls Get_RD; it closes itself if no
' reservation matched. Post_Save1 builds a form body from the controls and posts it to entry.htm.
' Post_Delete1 and Post_Delete2 send a GET to delete.htm. All three share the Auth, webreq,
' SERVER, RootPath and pgno members, and they show the message line the recorder returns before
' deciding whether to call Get_Success and close.
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Net
Imports System.IO
Imports System.Web


Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' Invariant culture makes the later Format(..., "yyyy/MM/dd") always emit literal
            ' slashes, whatever the user's regional date separator is.
            Application.CurrentCulture = System.Globalization.CultureInfo.InvariantCulture
            Dim g As Drawing.Graphics = Drawing.Graphics.FromHwnd(Me.Handle)
            ' The DPI scale factor is the vertical DPI relative to 96, so a 144 DPI screen gives
            ' 1.5.
            Me.DPI = g.DpiY / 96.0F
            g.Dispose()

            Me.cls_Config = ClassMain.cls_Config

            ' Only presets whose SET_NAME is not blank after trimming appear in cmb_Setting, so
            ' the combo index can differ from the dv_Setting row index when blank names exist.
            FormMain.dv_Setting = Read_dv_Setting()
            ' The saved presets are offered as save and delete offer them.
            If Not FormMain.dv_Setting Is Nothing Then
                For i As Integer = 0 To FormMain.dv_Setting.Count - 1
                    If FormMain.dv_Setting(i)("SET_NAME").ToString.Trim <> "" Then
                        cmb_Setting.Items.Add(FormMain.dv_Setting(i)("SET_NAME"))
                    End If
                Next
            End If

            ' The mapping file sits next to the executable and shares its base name, so app.exe
            ' reads app.ChannelConvert; a missing file leaves Channel_Data untouched rather than
            ' cleared.
            Dim tmp_filename1 As String = ClassMain.GetAssmblyDirecrtory() + "\" + System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) + ".ChannelConvert"
            Dim tmp_read1 As String = ""
            If System.IO.File.Exists(tmp_filename1) Then
                Using fs As New System.IO.FileStream(tmp_filename1, FileMode.Open, FileAccess.Read)
                    Using sr As New System.IO.StreamReader(fs, Me.enc_jis)
                        Me.Channel_Data.Clear()
                        While Not sr.EndOfStream
                            tmp_read1 = sr.ReadLine
                            ' Lines without "=" are ignored. A key is trimmed text before the
                            ' first "=", and the value is the text between the first and second
                            ' "=", so "a = b = c" stores key "a" with value "b". When a key
                            ' repeats, the first line for it wins because later ones are skipped
                            ' once the lookup finds a value.
                            If InStr(tmp_read1, "=") > 0 Then
                                If Me.Channel_Data(tmp_read1.Split(New Char() {"="c})(0).Trim()) Is Nothing Then
                                    Me.Channel_Data.Add(tmp_read1.Split(New Char() {"="c})(0).Trim(), tmp_read1.Split(New Char() {"="c})(1).Trim())
                                End If
                            End If
                            tmp_read1 = ""
                        End While
                    End Using
                End Using
            End If

            Dim tmp_filename2 As String = ClassMain.GetAssmblyDirecrtory() + "\" + System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) + ".GenreConvert"
            Dim tmp_read2 As String = ""
            Dim create_text2 As String = ""
            ' When the genre file is missing, a default mapping is written in code page 932 and
            ' then read back by the block below. The append flag is harmless here because the file
            ' does not yet exist.
            If Not (System.IO.File.Exists(tmp_filename2)) Then
                create_text2 = create_text2 & "アニメ・特撮=____ アニメ／特撮全般" & vbCrLf
                create_text2 = create_text2 & "キッズ=____ アニメ／特撮全般" & vbCrLf
                create_text2 = create_text2 & "スポーツ=____ スポーツ全般" & vbCrLf
                create_text2 = create_text2 & "その他=____ その他" & vbCrLf
                create_text2 = create_text2 & "ドキュメンタリー・教養=____ ﾄﾞｷｭﾒﾝﾀﾘｰ教養全般" & vbCrLf
                create_text2 = create_text2 & "ドラマ=____ ドラマ全般" & vbCrLf
                create_text2 = create_text2 & "ニュース・報道=____ ジャンルなし" & vbCrLf
                create_text2 = create_text2 & "バラエティ=____ バラエティ全般" & vbCrLf
                create_text2 = create_text2 & "映画=____ 映画全般" & vbCrLf
                create_text2 = create_text2 & "演劇=____ 劇場公演全般" & vbCrLf
                create_text2 = create_text2 & "音楽=____ 音楽全般" & vbCrLf
                create_text2 = create_text2 & "教育=____ 趣味教育全般" & vbCrLf
                create_text2 = create_text2 & "趣味・実用=____ 趣味教育全般" & vbCrLf
                create_text2 = create_text2 & "情報=____ ジャンルなし" & vbCrLf
                Using sw As New System.IO.StreamWriter(ClassMain.GetAssmblyDirecrtory() + "\" + System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) + ".GenreConvert", True, System.Text.Encoding.GetEncoding(932))
                    sw.Write(create_text2)
                End Using
            End If
            ' The parsing rules are the same as for the channel file: lines need "=", values are
            ' trimmed, and the first occurrence of a key is kept.
            If System.IO.File.Exists(tmp_filename2) Then
                Using fs As New System.IO.FileStream(tmp_filename2, FileMode.Open, FileAccess.Read)
                    Using sr As New System.IO.StreamReader(fs, Me.enc_jis)
                        Me.Genre_Data.Clear()
                        While Not sr.EndOfStream
                            tmp_read2 = sr.ReadLine
                            If InStr(tmp_read2, "=") > 0 Then
                                If Me.Genre_Data(tmp_read2.Split(New Char() {"="c})(0).Trim()) Is Nothing Then
                                    Me.Genre_Data.Add(tmp_read2.Split(New Char() {"="c})(0).Trim(), tmp_read2.Split(New Char() {"="c})(1).Trim())
                                End If
                            End If
                            tmp_read2 = ""
                        End While
                    End Using
                End Using
            End If

            Get_RD()
            ' An empty channel list after Get_RD is treated as "no matching reservation found".
            ' Close is posted with BeginInvoke so it runs after Load returns instead of inside the
            ' Load handler.
            If cmb_Channel_list.Items.Count = 0 Then
                System.Windows.Forms.MessageBox.Show("一致する予約がありませんでした", "エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, System.Windows.Forms.MessageBoxDefaultButton.Button1)
                Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
            End If

            ' Each preset is selected in turn, and the loop stops at the first one where the genre
            ' mapped from Me.Genre equals cmb_Genre.Text. If none matches, the last preset stays
            ' selected. Setting SelectedIndex raises the combo's selection-change event for every
            ' step.
            For i As Integer = 0 To cmb_Setting.Items.Count - 1
                cmb_Setting.SelectedIndex = i
                If Me.Genre_Data(Me.Genre) = cmb_Genre.Text Then
                    Exit For
                End If
            Next

        Catch ex As Exception
            ' Any failure during loading is shown as a message, and the form is then closed the
            ' same deferred way.
            System.Windows.Forms.MessageBox.Show(ex.Message)
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
        End Try


    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub

    Private Sub Post_Delete1()

        Dim strBuffer As String = ""
        ' rd_connect is called for the same path and method before the request is built. Its
        ' return value is attached as the Authorization header only when it is not empty.
        Auth = rd_connect(Me.RootPath + "/" + Me.pgno + "/delete.htm", "GET")
        Me.webreq = WebRequest.Create("http://" & Me.SERVER + Me.RootPath + "/" & Me.pgno & "/delete.htm")
        webreq.Method = "GET"
        ' The delete request is sent as HTTP/1.0 with a five-minute timeout (5*60*1000 = 300000
        ' ms) and a referer pointing at the reservation info page of the same pgno.
        webreq.ProtocolVersion = HttpVersion.Version10
        webreq.ContentType = ContentType
        webreq.KeepAlive = True
        webreq.Timeout = 5 * 60 * 1000
        webreq.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows XP)"
        webreq.Referer = "http://" & Me.SERVER + Me.RootPath + "/" & Me.pgno & "/rsvinfo.htm"
        If Auth <> "" Then
            webreq.Headers.Add(HttpRequestHeader.Authorization, Auth)
        End If
        ' The response is decoded with enc_jis and split on CRLF so it can be scanned line by
        ' line.
        Using res As HttpWebResponse = webreq.GetResponse()

            Using ResStr As Stream = res.GetResponseStream()
                Using r As StreamReader = New StreamReader(ResStr, Me.enc_jis)
                    strBuffer = r.ReadToEnd
                End Using
            End Using
        End Using

        Dim ary_strbuf As Array
        ary_strbuf = Split(strBuffer, vbCrLf)

        Dim strtmp As String = ""
        Dim flag As Boolean = False
        Dim rtn_msg As String = ""
        ' Only the first line containing "msg=" is used. "msg=" is removed, the literal
        ' two-character sequences \r\n become real line breaks, and semicolons and double quotes
        ' are dropped, so msg="A\r\nB"; is shown as A and B on two lines.
        For Each strtmp In ary_strbuf
            If InStr(strtmp, "msg=") > 0 Then
                rtn_msg = strtmp.Replace("msg=", "").Replace("\r\n", vbCrLf).Replace(";", "").Replace("""", "")

                System.Windows.Forms.MessageBox.Show(rtn_msg, "削除結果", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, System.Windows.Forms.MessageBoxDefaultButton.Button1)
                flag = True
                Exit For
            End If
        Next

        ' The form closes only when the shown message contains the "deleted correctly" text. Any
        ' other message, or no message line at all, leaves the form open without calling
        ' Get_Success.
        If rtn_msg <> "" Then
            If InStr(rtn_msg, "正しく削除できました") > 0 Then
                Me.Get_Success()
                Me.Close()
            End If
        End If

    End Sub


    Private Sub Post_Save1()

        Dim data As String = ""
        Dim data1 As String = ""
        Dim databuf1 As Byte() = System.Text.Encoding.GetEncoding(932).GetBytes(data1)
        Dim res_str As String = ""
        Try

            ' The body starts with an empty gcode_name and a bExec value of ON or empty, depending
            ' on the checkbox. Every later field is appended with a leading "&".
            If chk_BExec.Checked Then
                data1 = "gcode_name=&bExec=ON"
            Else
                data1 = "gcode_name=&bExec="
            End If

            data1 = data1 & "&title_name=" & System.Web.HttpUtility.UrlEncode(txt_Title.Text, enc_jis)
            ' Each list-backed field is sent only when the combo has a selection and the index
            ' lies inside the matching ary_ list, so an unselected combo (-1) or a shorter list
            ' just omits the field. The channel is URL-encoded without enc_jis, and the whole
            ' encoded string is upper-cased.
            If Me.ary_Channel_list.Count >= Me.cmb_Channel_list.SelectedIndex + 1 And Me.ary_Channel_list.Count > 0 And Me.cmb_Channel_list.SelectedIndex >= 0 Then
                data1 = data1 & "&channel=" & StrConv(System.Web.HttpUtility.UrlEncode(Me.ary_Channel_list(Me.cmb_Channel_list.SelectedIndex)), VbStrConv.Uppercase)
            End If
            If Me.rbo_Week.Checked Then
                If Me.ary_Date1.Count >= Me.cmb_Date1.SelectedIndex + 1 And Me.ary_Date1.Count > 0 And Me.cmb_Date1.SelectedIndex >= 0 Then
                    data1 = data1 & "&date=" & System.Web.HttpUtility.UrlEncode(Me.ary_Date1(Me.cmb_Date1.SelectedIndex), enc_jis)
                End If
            Else
                ' Without the weekly option, the date is sent as yyyy/MM/dd plus the weekday name
                ' in parentheses. UrlEncode leaves "(" and ")" unescaped, so they are replaced
                ' with %28 and %29 by hand before the result is upper-cased.
                data1 = data1 & "&date=" & StrConv(System.Web.HttpUtility.UrlEncode(Format(Me.dtp_Date.Value, "yyyy/MM/dd") + "(" + ClassMain.Weekday_Name(DateAndTime.Weekday(Me.dtp_Date.Value, vbSunday)) + ")", enc_jis).Replace("(", "%28").Replace(")", "%29"), VbStrConv.Uppercase)
            End If
            If Me.cmb_Enc_type.Visible = True Then
                ' Encoder type R1 maps to 1 and R2 to 2, and any other text also falls back to 1.
                ' The field is sent only while its combo is visible.
                Select Case Me.cmb_Enc_type.Text
                    Case "R1"
                        data = "1"
                    Case "R2"
                        data = "2"
                    Case Else
                        data = "1"

                End Select
                data1 = data1 & "&enc_type=" & data
            End If
            If Me.cmb_Folder.Visible Then
                If Me.ary_Folder.Count >= Me.cmb_Folder.SelectedIndex + 1 And Me.ary_Folder.Count > 0 And Me.cmb_Folder.SelectedIndex >= 0 Then
                    data1 = data1 & "&folder=" & System.Web.HttpUtility.UrlEncode(Me.ary_Folder(Me.cmb_Folder.SelectedIndex), enc_jis)
                End If
            End If
            ' Start and end times are expected as H:MM text. "21:30" sends hour 21 and minute 30,
            ' while text without a colon throws, and the Catch below reports it before anything is
            ' sent.
            data1 = data1 & "&start_hour=" & Me.txt_StartTime.Text.Split(New Char() {":"c})(0)
            data1 = data1 & "&start_minute=" & Me.txt_StartTime.Text.Split(New Char() {":"c})(1)
            data1 = data1 & "&end_hour=" & Me.txt_EndTime.Text.Split(New Char() {":"c})(0)
            data1 = data1 & "&end_minute=" & Me.txt_EndTime.Text.Split(New Char() {":"c})(1)
            If Me.ary_Disc.Count >= Me.cmb_Disc.SelectedIndex + 1 And Me.ary_Disc.Count > 0 And Me.cmb_Disc.SelectedIndex >= 0 Then
                data1 = data1 & "&disc=" & Me.ary_Disc(Me.cmb_Disc.SelectedIndex)
            End If
            If Me.ary_Vrate.Count >= Me.cmb_Vrate.SelectedIndex + 1 And Me.ary_Vrate.Count > 0 And Me.cmb_Vrate.SelectedIndex >= 0 Then
                data1 = data1 & "&vrate=" & Me.ary_Vrate(Me.cmb_Vrate.SelectedIndex)
            End If
            If Me.ary_Amode.Count >= Me.cmb_Amode.SelectedIndex + 1 And Me.ary_Amode.Count > 0 And Me.cmb_Amode.SelectedIndex >= 0 Then
                data1 = data1 & "&amode=" & Me.ary_Amode(Me.cmb_Amode.SelectedIndex)
            End If
            If Me.ary_Genre.Count >= Me.cmb_Genre.SelectedIndex + 1 And Me.ary_Genre.Count > 0 And Me.cmb_Genre.SelectedIndex >= 0 Then
                data1 = data1 & "&genre=" & Me.ary_Genre(Me.cmb_Genre.SelectedIndex)
            End If
            If Me.ary_Dvdr.Count >= Me.cmb_Dvdr.SelectedIndex + 1 And Me.ary_Dvdr.Count > 0 And Me.cmb_Dvdr.SelectedIndex >= 0 Then
                data1 = data1 & "&dvdr=" & Me.ary_Dvdr(Me.cmb_Dvdr.SelectedIndex)
            End If

            If Me.ary_LVoice.Count >= Me.cmb_LVoice.SelectedIndex + 1 And Me.ary_LVoice.Count > 0 And Me.cmb_LVoice.SelectedIndex >= 0 Then
                data1 = data1 & "&lVoice=" & Me.ary_LVoice(Me.cmb_LVoice.SelectedIndex)
            End If

            ' Optional recorder features are sent only while their combo is visible, so hidden
            ' controls never add a parameter to the body.
            If cmb_BVPerform.Visible Then
                If Me.ary_BVPerform.Count >= Me.cmb_BVPerform.SelectedIndex + 1 And Me.ary_BVPerform.Count > 0 And Me.cmb_BVPerform.SelectedIndex >= 0 Then
                    data1 = data1 & "&bVPerform=" & Me.ary_BVPerform(Me.cmb_BVPerform.SelectedIndex)
                End If
            End If

            If cmb_BAutoChapter.Visible Then
                If Me.ary_BAutoChapter.Count >= Me.cmb_BAutoChapter.SelectedIndex + 1 And Me.ary_BAutoChapter.Count > 0 And Me.cmb_BAutoChapter.SelectedIndex >= 0 Then
                    data1 = data1 & "&bAutoChapter=" & Me.ary_BAutoChapter(Me.cmb_BAutoChapter.SelectedIndex)
                End If
            End If
            If cmb_MagicChapter.Visible Then
                If Me.ary_MagicChapter.Count >= Me.cmb_MagicChapter.SelectedIndex + 1 And Me.ary_MagicChapter.Count > 0 And Me.cmb_MagicChapter.SelectedIndex >= 0 Then
                    data1 = data1 & "&MagicChapter=" & Me.ary_MagicChapter(Me.cmb_MagicChapter.SelectedIndex)
                End If
            End If
            If cmb_CM_Chapter.Visible Then
                If Me.ary_CM_Chapter.Count >= Me.cmb_CM_Chapter.SelectedIndex + 1 And Me.ary_CM_Chapter.Count > 0 And Me.cmb_CM_Chapter.SelectedIndex >= 0 Then
                    data1 = data1 & "&CM_Chapter=" & Me.ary_CM_Chapter(Me.cmb_CM_Chapter.SelectedIndex)
                End If
            End If
            If cmb_Aspect.Visible Then
                If Me.ary_Aspect.Count >= Me.cmb_Aspect.SelectedIndex + 1 And Me.ary_Aspect.Count > 0 And Me.cmb_Aspect.SelectedIndex >= 0 Then
                    data1 = data1 & "&aspect=" & Me.ary_Aspect(Me.cmb_Aspect.SelectedIndex)
                End If
            End If
            If cmb_BAudioAutoChapter.Visible Then
                If Me.ary_BAudioAutoChapter.Count >= Me.cmb_BAudioAutoChapter.SelectedIndex + 1 And Me.ary_BAudioAutoChapter.Count > 0 And Me.cmb_BAudioAutoChapter.SelectedIndex >= 0 Then
                    data1 = data1 & "&bAudioAutoChapter=" & Me.ary_BAudioAutoChapter(Me.cmb_BAudioAutoChapter.SelectedIndex)
                End If
            End If
            If cmb_BDvdAutoChapter.Visible Then
                If Me.ary_BDvdAutoChapter.Count >= Me.cmb_BDvdAutoChapter.SelectedIndex + 1 And Me.ary_BDvdAutoChapter.Count > 0 And Me.cmb_BDvdAutoChapter.SelectedIndex >= 0 Then
                    data1 = data1 & "&bDvdAutoChapter=" & Me.ary_BDvdAutoChapter(Me.cmb_BDvdAutoChapter.SelectedIndex)
                End If
            End If
            data1 = data1 & "&detail=" & System.Web.HttpUtility.UrlEncode(txt_Detail.Text, enc_jis)
            ' These fixed fields are always appended with constant values after the detail text.
            data1 = data1 & "&dtv_sid=0&dtv_nid=0&net_link=0&add_ch_text=&add_ch_value="
            data1 = data1 & "&end_form=0"

            ' The body is converted to bytes in code page 932, and ContentLength takes the byte
            ' count, which must be set before GetRequestStream is opened.
            databuf1 = System.Text.Encoding.GetEncoding(932).GetBytes(data1)


            Dim ary_strbuf As Array
            Dim strtmp As String = ""
            Dim flag As Boolean = False

            Auth = Me.rd_connect(Me.RootPath + "/" + Me.pgno + "/entry.htm", "POST")

            Me.webreq = WebRequest.Create("http://" & Me.SERVER + Me.RootPath + "/" & Me.pgno & "/entry.htm")
            webreq.Method = "POST"
            webreq.ContentType = ContentType
            webreq.KeepAlive = True
            webreq.Timeout = 5 * 60 * 1000
            webreq.Headers.Add(HttpRequestHeader.Pragma, "no-cache")
            webreq.Headers.Add(HttpRequestHeader.Cookie, "iepg_open_win=OFF")

            webreq.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows XP)"
            webreq.Referer = "http://" & Me.SERVER + Me.RootPath + "/" & Me.pgno & "/rsvinfo.htm"
            If Auth <> "" Then
                webreq.Headers.Add(HttpRequestHeader.Authorization, Auth)
            End If

            webreq.ContentLength = databuf1.Length

            ' The request stream is written and closed before GetResponse is called, so the full
            ' body is sent before the reply is read.
            Using ReqStr As Stream = webreq.GetRequestStream()
                ReqStr.Write(databuf1, 0, databuf1.Length)
                ReqStr.Close()

                Using res As HttpWebResponse = webreq.GetResponse()
                    Using ResStr As Stream = res.GetResponseStream()
                        Using r As StreamReader = New StreamReader(ResStr, Me.enc_jis)
                            res_str = r.ReadToEnd
                        End Using
                    End Using
                End Using
            End Using

            ary_strbuf = Split(res_str, vbCrLf)

            strtmp = ""
            flag = False
            ' The first "msg=" line is always shown. Success, duplicate, manual and "does not
            ' match the unit" messages leave flag False, any other message sets it True, and a
            ' reply with no message line also leaves flag False.
            For Each strtmp In ary_strbuf
                If InStr(strtmp, "msg=") > 0 Then
                    System.Windows.Forms.MessageBox.Show(strtmp.Replace("msg=", "").Replace("\r\n", vbCrLf).Replace(";", "").Replace("""", ""), "登録結果", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, System.Windows.Forms.MessageBoxDefaultButton.Button1)

                    If InStr(strtmp, "正常に登録できました") > 0 Then
                        flag = False
                        Exit For
                    End If
                    If InStr(strtmp, "重複") > 0 Then
                        flag = False
                        Exit For
                    End If
                    If InStr(strtmp, "マニュアル") > 0 Then
                        flag = False
                        Exit For
                    End If
                    If InStr(strtmp, "本体と一致しません") > 0 Then
                        flag = False
                        Exit For
                    End If
                    flag = True
                    Exit For
                End If
            Next

            ' While flag is False, Get_Success runs and the form closes. A message that was not
            ' recognised keeps the form open so the user can change the settings and retry.
            If flag = False Then
                Me.Get_Success()
                Me.Close()
            End If

        Catch ex As Exception
            ' Network, parsing or encoding failures are only reported here, and the form stays
            ' open.
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' This method matches Post_Delete1 in its request but has no Try block, so network errors
    ''' propagate to the caller.
    ''' </summary>
    Private Sub Post_Delete2()

        Dim strBuffer As String = ""
        Auth = rd_connect(Me.RootPath + "/" + Me.pgno + "/delete.htm", "GET")
        Me.webreq = WebRequest.Create("http://" & Me.SERVER + Me.RootPath + "/" & Me.pgno & "/delete.htm")
        webreq.Method = "GET"
        webreq.ProtocolVersion = HttpVersion.Version10
        webreq.ContentType = ContentType
        webreq.KeepAlive = True
        webreq.Timeout = 5 * 60 * 1000
        webreq.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows XP)"
        webreq.Referer = "http://" & Me.SERVER + Me.RootPath + "/" & Me.pgno & "/rsvinfo.htm"
        If Auth <> "" Then
            webreq.Headers.Add(HttpRequestHeader.Authorization, Auth)
        End If
        Using res As HttpWebResponse = webreq.GetResponse()

            Using ResStr As Stream = res.GetResponseStream()
                Using r As StreamReader = New StreamReader(ResStr, Me.enc_jis)
                    strBuffer = r.ReadToEnd
                End Using
            End Using
        End Using

        Dim ary_strbuf As Array
        ary_strbuf = Split(strBuffer, vbCrLf)

        Dim strtmp As String = ""
        Dim flag As Boolean = False
        ' Here any "msg=" line is shown and treated as not deleted. The form closes with its own
        ' success message only when the reply contains no message line at all.
        For Each strtmp In ary_strbuf
            If InStr(strtmp, "msg=") > 0 Then
                System.Windows.Forms.MessageBox.Show(strtmp.Replace("msg=", "").Replace("\r\n", vbCrLf).Replace(";", "").Replace("""", ""), "削除結果", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, System.Windows.Forms.MessageBoxDefaultButton.Button1)
                flag = True
                Exit For
            End If
        Next

        If flag = False Then
            Me.Get_Success()
            System.Windows.Forms.MessageBox.Show("正しく削除できました", "削除結果", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, System.Windows.Forms.MessageBoxDefaultButton.Button1)
            Me.Close()
        End If
    End Sub

End Class
