' Fetches pages from an HTTP server at SERVER and extracts values from their HTML and script text,
' reading each response with the enc_jis encoding and appending it to RESERVE_RD_POST_LOG.txt.
' get_rdinfo loads a page, finds a link to a second file and stores its path segment in the shared
' pgno, then loads a model-specific page and returns a number matched by a regex chosen by
' cls_Config.RD_Model. get_rd_rsvinfo1 builds its URLs from pgno, so pgno must already be set, as
' get_rdinfo does. It then parses select and option tags into paired text and value lists. Both
' methods share Auth, webreq and Get_Flag: Auth is fetched only while it is empty and is then
' reused for later requests.
Imports System.Threading
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Net
Imports System.Web.HttpUtility

Imports RESERVE_RD_POST.ClassMain

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the digits matched for the current RD_Model, or "" when nothing matches or a request
    ''' fails. As a side effect it sets pgno, Auth and webreq. Filename must be FileName1 or another
    ''' root-relative file name, because it also decides which link is searched for.
    ''' </summary>
    Private Function get_rdinfo(ByVal Filename As String, ByVal Method As String, ByVal Referer As String) As String

        Dim Res As String = ""
        Dim rec_info As String = ""
        Dim str As String
        str = ""

        Try

            ' Each run's log entry starts with the server name, followed by a masked marker for
            ' the credential and then the raw page bodies.
            WriteText(SERVER, "\RESERVE_RD_POST_LOG.txt", True, False)

            ' Auth holds whatever rd_connect returns for this path. An empty string means no
            ' Authorization header is added to any of the requests below.
            Auth = rd_connect(RootPath & Filename, "GET")
            ' The log records "********" when a credential exists, or an empty line when it does
            ' not, never the value itself.
            WriteText(If(Auth = "", "", "********"), "\RESERVE_RD_POST_LOG.txt", True, False)

            webreq = DirectCast(System.Net.WebRequest.Create("http://" & SERVER & RootPath & Filename), HttpWebRequest)
            webreq.Method = "GET"

            webreq.ContentType = ContentType
            webreq.KeepAlive = True
            ' The timeout is in milliseconds, so 300000 allows five minutes for the response.
            webreq.Timeout = 300000
            webreq.Headers.Add(System.Net.HttpRequestHeader.Pragma, "no-cache")
            webreq.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows XP)"
            webreq.Referer = "http://" & SERVER & "/"

            If Not Auth = "" Then
                webreq.Headers.Add(System.Net.HttpRequestHeader.Authorization, Auth)
            End If

            Using res_post As System.Net.HttpWebResponse = DirectCast(webreq.GetResponse(), HttpWebResponse)
                Using get_st As System.IO.Stream = res_post.GetResponseStream()
                    Using get_sr As System.IO.StreamReader = New System.IO.StreamReader(get_st, enc_jis)
                        Res = get_sr.ReadToEnd
                    End Using
                End Using
            End Using
            WriteText(Res, "\RESERVE_RD_POST_LOG.txt", True, False)

            Dim web_src As Array, web_src_temp() As Object
            ' The body is split on CR LF, so each element is one line of the page's source.
            web_src = Split(Res, vbCrLf)
            ReDim web_src_temp(5)
            ' When the first page was FileName1 the link searched for is FileName2; for any other
            ' page it is FileName3. The variable is reused, so the second request below goes to
            ' that file.
            If Filename = FileName1 Then
                Filename = FileName2
            Else
                Filename = FileName3
            End If
            ' Scanning stops at the first line containing the target name or at "</body>". If
            ' neither is found, pgno keeps its previous value.
            For Each tmp_str As String In web_src
                If InStr(tmp_str, Filename) > 0 Then
                    ' pgno is the third "/"-separated piece of the matching line. For example, a
                    ' line holding "/x/7/f.htm" splits to "", "x", "7", "f.htm", which gives pgno
                    ' = "7". The line needs at least three pieces, or the index fails and control
                    ' goes to the Catch.
                    web_src_temp = Split(tmp_str, "/")
                    pgno = web_src_temp(2)
                    Exit For
                ElseIf InStr(tmp_str, "</body>") > 0 Then
                    Exit For
                End If
            Next

            Res = ""

            ' Model 2 always reads the fixed b_proginfo.htm?bExec=1 page and does not use pgno.
            ' The other models read pgno followed by the chosen file under RootPath.
            If cls_Config.RD_Model = 2 Then
                If Auth = "" Then
                    Auth = rd_connect("/program/b_proginfo.htm?bExec=1", "GET")
                End If
                webreq = DirectCast(System.Net.WebRequest.Create("http://" & SERVER & "/program/b_proginfo.htm?bExec=1"), HttpWebRequest)
            Else
                If Auth = "" Then
                    Auth = rd_connect(RootPath & "/" & pgno & Filename, "GET")
                End If
                webreq = DirectCast(System.Net.WebRequest.Create("http://" & SERVER & RootPath & "/" & pgno & Filename), HttpWebRequest)
            End If
            webreq.Method = "GET"
            ' With redirects disabled, a redirect response's own body is read here instead of the
            ' target page.
            webreq.AllowAutoRedirect = False
            webreq.KeepAlive = True
            webreq.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows XP)"
            webreq.Referer = "http://" & SERVER & "/"

            If Not Auth = "" Then
                webreq.Headers.Add(System.Net.HttpRequestHeader.Authorization, Auth)
            End If

            Using res_post As System.Net.HttpWebResponse = DirectCast(webreq.GetResponse(), HttpWebResponse)
                Using get_st As System.IO.Stream = res_post.GetResponseStream()
                    Using get_sr As System.IO.StreamReader = New System.IO.StreamReader(get_st, enc_jis)
                        Res = get_sr.ReadToEnd
                    End Using
                End Using
            End Using
            ' When "Unauthorized" appears, a warning is shown but parsing still continues. In that
            ' case the regexes below normally find nothing, so the method returns "".
            If InStr(Res, "Unauthorized") > 0 Then
                MessageBox.Show("認証に失敗しました。IDとパスをご確認ください", "認証エラー", MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End If


            WriteText(Res, "\RESERVE_RD_POST_LOG.txt", True, False)

            Dim line As String = ""
            Dim tmp_info As String = ""
            Dim reg As Regex

            Dim rd_src As Array = Split(Res, vbCrLf)
            ' Each model marks the number differently, and only the first matching line is used.
            ' Because every pattern starts with a greedy ".*", the last match on that line wins.
            ' For example, model 0 on a line with 新規予約 and "b_proginfo.htm?35" gives "35"; model 1
            ' on "RsvCnt = 12;" gives "12"; model 2 on "/reserve/4/rsvinfo.htm" gives "4". Any
            ' other RD_Model value leaves str as "".
            Select Case cls_Config.RD_Model
                Case 0
                    For Each line In rd_src
                        If InStr(line, "新規予約") > 0 Then
                            reg = New Regex(".*b_proginfo.htm\?(?<count>[0-9]+).*", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
                            Dim m As Match = reg.Match(line)
                            If m.Success Then
                                str = m.Groups("count").Value
                                Exit For
                            End If
                        End If
                    Next
                Case 1
                    For Each line In rd_src
                        If InStr(line, "RsvCnt") > 0 Then
                            reg = New Regex(".*RsvCnt\s*=\s*(?<count>[0-9]+);.*", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
                            Dim m As Match = reg.Match(line)
                            If m.Success Then
                                str = m.Groups("count").Value
                                Exit For
                            End If
                        End If
                    Next
                Case 2
                    For Each line In rd_src
                        If InStr(line, "rsvinfo") > 0 Then
                            reg = New Regex(".*/reserve/(?<count>[0-9]+)/rsvinfo.htm.*", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
                            Dim m As Match = reg.Match(line)
                            If m.Success Then
                                str = m.Groups("count").Value
                                Exit For
                            End If
                        End If
                    Next
            End Select

            WriteText(rec_info, "\RESERVE_RD_POST_LOG.txt", True, False)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(get_rdinfo)", MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Write_Error("get_rdinfo", ex.Message)
            Get_Flag = False
        End Try
        Return str
    End Function

    ''' <summary>
    ''' Loads two pages under pgno and, when FormFlag is True, rebuilds every option list from the
    ''' second page. Get_Flag ends True on success and False on an exception. On an empty body it is
    ''' left unchanged.
    ''' </summary>
    Private Sub get_rd_rsvinfo1(ByVal rsv_count As String, ByVal FormFlag As Boolean)

        Dim buf_jis() As Byte
        Dim Res As String = ""
        Dim WoptionFlag As Boolean = False
        Dim buf As String = ""
        Dim tmp_info As String = ""
        Dim select_tag_field As String = ""
        Dim Wfolder As Boolean = False

        Try
            Res = ""
            ' Auth is requested again only if an earlier call left it empty. Otherwise the same
            ' header value is sent with both requests.
            If Auth = "" Then
                Auth = rd_connect(RootPath & "/" & pgno & FileName3, "GET")
            End If
            webreq = DirectCast(System.Net.WebRequest.Create("http://" & SERVER & RootPath & "/" & pgno & FileName3), HttpWebRequest)
            webreq.Method = "GET"

            webreq.ContentType = ContentType
            webreq.KeepAlive = True
            webreq.Timeout = 300000
            webreq.Headers.Add(System.Net.HttpRequestHeader.Pragma, "no-cache")
            webreq.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows XP)"
            webreq.Referer = "http://" & SERVER & "/"

            If Not Auth = "" Then
                webreq.Headers.Add(System.Net.HttpRequestHeader.Authorization, Auth)
            End If


            Using res_post As System.Net.HttpWebResponse = DirectCast(webreq.GetResponse(), HttpWebResponse)
                Using get_st As System.IO.Stream = res_post.GetResponseStream()
                    Using get_sr As System.IO.StreamReader = New System.IO.StreamReader(get_st, enc_jis)
                        Res = get_sr.ReadToEnd
                    End Using
                End Using
            End Using
            ' The first page's body is discarded; only the FileName4 response below is parsed.
            Res = ""

            If Auth = "" Then
                Auth = rd_connect(RootPath & "/" & pgno & FileName4, "GET")
            End If
            webreq = DirectCast(System.Net.WebRequest.Create("http://" & SERVER & RootPath & "/" & pgno & FileName4), HttpWebRequest)

            webreq.Method = "GET"
            webreq.ContentType = ContentType
            webreq.KeepAlive = True
            webreq.Timeout = 300000
            webreq.Headers.Add(System.Net.HttpRequestHeader.Pragma, "no-cache")
            webreq.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows XP)"
            webreq.Referer = "http://" & SERVER & "/"

            If Not Auth = "" Then
                webreq.Headers.Add(System.Net.HttpRequestHeader.Authorization, Auth)
            End If

            Using res_post As System.Net.HttpWebResponse = DirectCast(webreq.GetResponse(), HttpWebResponse)
                Using get_st As System.IO.Stream = res_post.GetResponseStream()
                    Using get_sr As System.IO.StreamReader = New System.IO.StreamReader(get_st, enc_jis)
                        Res = get_sr.ReadToEnd
                    End Using
                End Using
            End Using
            ' An empty FileName4 body leaves the method before Get_Flag is set, so the flag keeps
            ' its earlier value.
            If Res.Length = 0 Then
                Exit Sub
            End If
            ' With FormFlag False the page is fetched but no list is touched, and Get_Flag still
            ' becomes True.
            If FormFlag = True Then
                ' Every text list is cleared together with its _value partner, so index i of one
                ' still names the same option as index i of the other once they are refilled.
                ary_Date1.Clear()
                ary_Enc_type.Clear()
                ary_Broadcast.Clear()
                ary_Channel_list.Clear()
                ary_Genre.Clear()
                ary_Rec_priority.Clear()
                ary_Auto_delete.Clear()
                ary_Disc.Clear()
                ary_Folder.Clear()
                ary_Vrate.Clear()
                ary_Vbitrate.Clear()
                ary_Amode.Clear()
                ary_Aspect.Clear()
                ary_Dvdr.Clear()
                ary_LVoice.Clear()
                ary_Edge_left.Clear()
                ary_BAutoChapter.Clear()
                ary_MagicChapter.Clear()
                ary_CM_Chapter.Clear()
                ary_BVPerform.Clear()
                ary_BAudioAutoChapter.Clear()
                ary_BDvdAutoChapter.Clear()

                ary_Date1_value.Clear()
                ary_Enc_type_value.Clear()
                ary_Broadcast_value.Clear()
                ary_Channel_list_value.Clear()
                ary_Genre_value.Clear()
                ary_Rec_priority_value.Clear()
                ary_Auto_delete_value.Clear()
                ary_Disc_value.Clear()
                ary_Folder_value.Clear()
                ary_Vrate_value.Clear()
                ary_Vbitrate_value.Clear()
                ary_Amode_value.Clear()
                ary_Aspect_value.Clear()
                ary_Dvdr_value.Clear()
                ary_LVoice_value.Clear()
                ary_Edge_left_value.Clear()
                ary_BAutoChapter_value.Clear()
                ary_MagicChapter_value.Clear()
                ary_CM_Chapter_value.Clear()
                ary_BVPerform_value.Clear()
                ary_BAudioAutoChapter_value.Clear()
                ary_BDvdAutoChapter_value.Clear()

                ary_uva_ch_text.Clear()
                ary_uva_ch_value.Clear()
                ary_bsa_ch_text.Clear()
                ary_bsa_ch_value.Clear()
                ary_uvd_ch_text.Clear()
                ary_uvd_ch_value.Clear()
                ary_bsd_ch_text.clear
                ary_bsd_ch_value.clear
                ary_csd_ch_text.Clear()
                ary_csd_ch_value.Clear()
                ary_l1_ch_text.Clear()
                ary_l1_ch_value.Clear()
                ary_l2_ch_text.Clear()
                ary_l2_ch_value.Clear()
                ary_l3_ch_text.Clear()
                ary_l3_ch_value.Clear()
                WriteText(Res, "\RESERVE_RD_POST_LOG.txt", True, False)
                ' The body is re-encoded and read back through a StreamReader so it can be handled
                ' one line at a time with ReadLine.
                buf_jis = enc_jis.GetBytes(Res)

                Using mst_tmp As MemoryStream = New MemoryStream
                    If buf_jis.Length = 0 Then
                        Exit Sub
                    End If
                    mst_tmp.Write(buf_jis, 0, buf_jis.Length)
                    mst_tmp.Position = 0
                    Using bf_tmp2 As StreamReader = New StreamReader(mst_tmp, enc_jis)
                        While Not bf_tmp2.EndOfStream
                            Res = bf_tmp2.ReadLine()

                            ' Folder mode starts at the setFolder script function. Its text and
                            ' value assignments are collected until a line containing "}" is seen.
                            If InStr(LCase(Res), "function setfolder(code){") > 0 Then
                                Wfolder = True
                            End If

                            ' After a text assignment is read, the next line is read at once so
                            ' the value check below tests it. This expects each value assignment
                            ' to directly follow its text line, keeping ary_Folder and
                            ' ary_Folder_value aligned.
                            If InStr(LCase(Res), "obj.folder[n].text") > 0 And Wfolder = True Then
                                ' Group 1 of the pattern is the quoted right-hand side; for
                                ' example, obj.folder[n].text = "ABC"; yields ABC.
                                ary_Folder.Add(Extension(Res, ".*=""(?<1>[^""]*)"";"))
                                Res = bf_tmp2.ReadLine()
                            End If

                            If InStr(LCase(Res), "obj.folder[n].value") > 0 And Wfolder = True Then
                                ary_Folder_value.Add(Extension(Res, ".*=""(?<1>[^""]*)"";"))
                                Res = bf_tmp2.ReadLine()
                            End If

                            ' Any "}" ends folder mode, including one on the line just consumed
                            ' after a value.
                            If InStr(LCase(Res), "}") > 0 And Wfolder = True Then
                                Wfolder = False
                            End If
                            ' The field name left in select_tag_field is lowercased to match the
                            ' Case labels. Because this runs before the option test, an option on
                            ' the same line as its select tag is still recorded.
                            If InStr(LCase(Res), "select") > 0 Then
                                GetSelectTag(Res, select_tag_field)
                                If Not select_tag_field = "" Then
                                    select_tag_field = LCase(select_tag_field)
                                    WoptionFlag = True
                                End If
                            End If
                            ' GetCombo fills buf with the option text and tmp_info with its value,
                            ' and each Case adds to both lists of a pair. Select fields with no
                            ' matching Case are ignored.
                            If InStr(LCase(Res), "option") > 0 And WoptionFlag = True Then
                                GetCombo(Res, buf, tmp_info)
                                Select Case select_tag_field

                                    Case "genre"
                                        ary_Genre.Add(buf)
                                        ary_Genre_value.Add(tmp_info)

                                    Case "channel"
                                        ary_Channel_list.Add(buf)
                                        ary_Channel_list_value.Add(tmp_info)

                                    Case "date"
                                        ' For the date field, only options whose line contains 毎
                                        ' are kept; all other dates are skipped.
                                        If InStr(Res, "毎") > 0 Then
                                            ary_Date1.Add(buf)
                                            ary_Date1_value.Add(tmp_info)
                                        End If

                                    Case "disc"
                                        ary_Disc.Add(buf)
                                        ary_Disc_value.Add(tmp_info)

                                    Case "vrate"
                                        ary_Vrate.Add(buf)
                                        ary_Vrate_value.Add(tmp_info)

                                    Case "amode"
                                        ary_Amode.Add(buf)
                                        ary_Amode_value.Add(tmp_info)

                                    Case "dvdr"
                                        ary_Dvdr.Add(buf)
                                        ary_Dvdr_value.Add(tmp_info)

                                    Case "lvoice"
                                        ary_LVoice.Add(buf)
                                        ary_LVoice_value.Add(tmp_info)

                                    Case "bvperform"
                                        ary_BVPerform.Add(buf)
                                        ary_BVPerform_value.Add(tmp_info)

                                    Case "bautochapter"
                                        ary_BAutoChapter.Add(buf)
                                        ary_BAutoChapter_value.Add(tmp_info)

                                    Case "magicchapter"
                                        ary_MagicChapter.Add(buf)
                                        ary_MagicChapter_value.Add(tmp_info)

                                    Case "cmchapter"
                                        ary_CM_Chapter.Add(buf)
                                        ary_CM_Chapter_value.Add(tmp_info)

                                    Case "aspect"
                                        ary_Aspect.Add(buf)
                                        ary_Aspect_value.Add(tmp_info)

                                    Case "bdvdautochapter"
                                        ary_BDvdAutoChapter.Add(buf)
                                        ary_BDvdAutoChapter_value.Add(tmp_info)

                                    Case "baudioautochapter"
                                        ary_BAudioAutoChapter.Add(buf)
                                        ary_BAudioAutoChapter_value.Add(tmp_info)

                                End Select
                            End If

                            ' The closing tag is checked after the option test, so an option on
                            ' the same line as </select> is still stored before the field is
                            ' reset.
                            If InStr(LCase(Res), "</select>") > 0 Then
                                WoptionFlag = False
                                select_tag_field = ""
                            End If

                            ' A line mentioning enc_type sets WRecFlag and adds R1 and/or R2 for
                            ' each image name it contains. One line can add both, and a repeated
                            ' line adds them again.
                            If InStr(LCase(Res), "enc_type") > 0 Then
                                WRecFlag = True

                                If InStr(Res, "R1.gif") > 0 Then
                                    ary_Enc_type.Add("R1")
                                    ary_Enc_type_value.Add("R1")
                                End If

                                If InStr(Res, "R2.gif") > 0 Then
                                    ary_Enc_type.Add("R2")
                                    ary_Enc_type_value.Add("R2")
                                End If
                            End If
                        End While
                    End Using
                End Using
                buf_jis = enc_jis.GetBytes(Res)
            End If

            ' Get_Flag is set only after the parse loop has finished without an exception.
            Get_Flag = True
        Catch ex As Exception
            ' Unlike get_rdinfo, failures here are only logged; no message box is shown.
            Write_Error("get_rd_rsvinfo1", ex.Message)
            Get_Flag = False
        End Try

    End Sub
End Class
