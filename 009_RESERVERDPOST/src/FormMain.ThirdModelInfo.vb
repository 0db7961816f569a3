' Downloads a settings page from the server named by SERVER and, when asked, rebuilds the form's
' option lists from the JavaScript in that page. The request reuses the Authorization value in
' Auth, fetching one through rd_connect only when Auth is empty. When FormFlag is True, every ary_
' pair is cleared and the page is read again line by line. Lines ending in "= new Array(" hand the
' shared reader to Make_ArrayList or Make_ArrayDateList to fill the matching list. Get_Flag
' reports the result to callers: True after a successful pass, False after any exception.
Imports RESERVE_RD_POST.ClassMain

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fetches RootPath/pgno/FileName4 and, if FormFlag is True, reloads all option lists from it;
    ''' with FormFlag False only the fetch, Get_Flag and the log write happen. An empty response
    ''' returns early and leaves Get_Flag and every list untouched.
    ''' </summary>
    Private Sub get_rd_rsvinfo3(ByVal rsv_count As String, ByVal FormFlag As Boolean)

        Dim str_html As String = ""
        Dim Encode As String = ""

        Try
            str_html = ""
            ' Auth is shared state that persists between calls, so rd_connect runs only on the
            ' first call, or after Auth has been emptied elsewhere.
            If Auth = "" Then
                Auth = rd_connect(RootPath + "/" + pgno + FileName4, "GET")
            End If

            ' Uses the same path that rd_connect was given, so the Authorization value matches the
            ' page being requested.
            webreq = System.Net.WebRequest.Create("http://" + SERVER + RootPath + "/" + pgno + FileName4)
            webreq.Method = "GET"
            webreq.ContentType = ContentType

            webreq.KeepAlive = True
            ' Timeout is in milliseconds, so 300000 allows five minutes before a WebException ends
            ' up in the Catch block.
            webreq.Timeout = 300000

            webreq.Headers.Add(Net.HttpRequestHeader.Pragma, "no-cache")
            webreq.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows XP)"
            webreq.Referer = "http://" & SERVER & "/"
            ' When Auth is still empty the request is sent without an Authorization header.
            If Auth <> "" Then
                webreq.Headers.Add(Net.HttpRequestHeader.Authorization, Auth)
            End If

            ' HttpWebRequest.GetResponse throws on error status codes such as 401, so those
            ' failures go to the Catch block rather than the "Unauthorized" text check further
            ' down.
            Using webres As System.Net.HttpWebResponse = CType(webreq.GetResponse(), System.Net.HttpWebResponse)
                Using resStream As System.IO.Stream = webres.GetResponseStream()
                    ' The body is decoded with enc_jis whatever charset the server declares.
                    Using reader As System.IO.StreamReader = New System.IO.StreamReader(resStream, enc_jis)
                        str_html = reader.ReadToEnd()
                    End Using
                End Using
            End Using

            ' Nothing is cleared before this point, so an empty body keeps the lists from the
            ' previous load.
            If str_html.Length = 0 Then Exit Sub

            If FormFlag Then
                ' Text lists and their _value partners are cleared together so index i in one
                ' still lines up with index i in the other after refilling. If an exception hits
                ' mid-parse, the lists stay partly filled.
                ary_Date1.Clear() : ary_Enc_type.Clear()
                ary_Broadcast.Clear() : ary_Channel_list.Clear()
                ary_Genre.Clear() : ary_Rec_priority.Clear()
                ary_Auto_delete.Clear() : ary_Disc.Clear()
                ary_Folder.Clear() : ary_Vrate.Clear()
                ary_Vbitrate.Clear() : ary_Amode.Clear()
                ary_Aspect.Clear() : ary_Dvdr.Clear()
                ary_LVoice.Clear()
                ary_Edge_left.Clear() : ary_BAutoChapter.Clear()
                ary_MagicChapter.Clear() : ary_CM_Chapter.Clear() : ary_BVPerform.Clear()
                ary_BAudioAutoChapter.Clear() : ary_BDvdAutoChapter.Clear()

                ary_Date1_value.Clear() : ary_Enc_type_value.Clear()
                ary_Broadcast_value.Clear() : ary_Channel_list_value.Clear()
                ary_Genre_value.Clear() : ary_Rec_priority_value.Clear()
                ary_Auto_delete_value.Clear() : ary_Disc_value.Clear()
                ary_Folder_value.Clear() : ary_Vrate_value.Clear()
                ary_Vbitrate_value.Clear() : ary_Amode_value.Clear()
                ary_Aspect_value.Clear() : ary_Dvdr_value.Clear()
                ary_LVoice_value.Clear()
                ary_Edge_left_value.Clear() : ary_BAutoChapter_value.Clear()
                ary_MagicChapter_value.Clear() : ary_CM_Chapter_value.Clear() : ary_BVPerform_value.Clear()
                ary_BAudioAutoChapter_value.Clear() : ary_BDvdAutoChapter_value.Clear()

                ary_uva_ch_text.Clear() : ary_uva_ch_value.Clear()
                ary_bsa_ch_text.Clear() : ary_bsa_ch_value.Clear()
                ary_uvd_ch_text.Clear() : ary_uvd_ch_value.Clear()
                ary_bsd_ch_text.Clear() : ary_bsd_ch_value.Clear()
                ary_csd_ch_text.Clear() : ary_csd_ch_value.Clear()
                ary_l1_ch_text.Clear() : ary_l1_ch_value.Clear()
                ary_l2_ch_text.Clear() : ary_l2_ch_value.Clear()
                ary_l3_ch_text.Clear() : ary_l3_ch_value.Clear()

                ' Logs the whole page before parsing; the write after the loop logs only the last
                ' line.
                WriteText(str_html, "\RESERVE_RD_POST_LOG.txt", True, False)
                ' The text is encoded back to bytes so a StreamReader can read it line by line and
                ' be passed into the list builders. page_html keeps the full page because str_html
                ' is overwritten in the loop.
                Dim bytesRes As Byte() = enc_jis.GetBytes(str_html)
                Dim page_html As String = str_html

                Using ms As New System.IO.MemoryStream
                    If bytesRes.Length = 0 Then Exit Sub
                    ms.Write(bytesRes, 0, bytesRes.Length)
                    ms.Position = 0

                    Using sr As New System.IO.StreamReader(ms, enc_jis)
                        Do While (Not sr.EndOfStream)
                            ' str_html is reused for each line. After the loop it holds only the
                            ' last line read, and the log write after the loop sees only that
                            ' line.
                            str_html = sr.ReadLine()

                            ' [0-9]* also matches an empty number. For example, "var
                            ' double_encode_flg = ;" yields flag "" and falls to Case Else, the
                            ' same as "3".
                            If InStr(str_html, "var double_encode_flg") > 0 Then
                                r = New System.Text.RegularExpressions.Regex( _
                                                        ".*double_encode_flg = (?<flag>[0-9]*);.*", _
                                                        System.Text.RegularExpressions.RegexOptions.IgnoreCase Or _
                                                        System.Text.RegularExpressions.RegexOptions.Singleline)
                                m = r.Match(str_html)
                                If m.Success Then
                                    Select Case m.Groups("flag").Value
                                        Case "1"
                                            ' With flag "1" and RD_Model_EXT False, ary_Enc_type
                                            ' becomes TS, R1, R2 and ary_Vrate gets [TS] and [VR].
                                            ' With RD_Model_EXT True, only R1 and R2 are added and
                                            ' ary_Vrate stays empty.
                                            If cls_Config.RD_Model_EXT = False Then
                                                ary_Enc_type.Add("TS")
                                                ary_Vrate.Add("[TS]")
                                                ary_Vrate.Add("[VR]")
                                            End If
                                            ary_Enc_type.Add("R1")
                                            ary_Enc_type.Add("R2")

                                        Case "2"
                                            ary_Enc_type.Add("TS")
                                            ary_Enc_type.Add("VR")
                                            ary_Vrate.Add("[TS]")
                                            ary_Vrate.Add("[VR]")

                                        Case "3"
                                            ary_Enc_type.Add("TS1")
                                            ary_Enc_type.Add("RE")
                                            ary_Enc_type.Add("TS2")
                                            ary_Vrate.Add("[TS]")
                                            ary_Vrate.Add("[VR]")
                                            ary_Vrate.Add("[TSE]")

                                        Case Else
                                            ary_Enc_type.Add("TS1")
                                            ary_Enc_type.Add("RE")
                                            ary_Enc_type.Add("TS2")
                                            ary_Vrate.Add("[TS]")
                                            ary_Vrate.Add("[VR]")
                                            ary_Vrate.Add("[TSE]")
                                    End Select
                                End If
                            End If

                            ' Example: "var title_name_maxlength = 40;" sets TitleLength to 40. A
                            ' number too large for Integer makes CInt throw, which ends the whole
                            ' load through the Catch block.
                            If InStr(str_html, "var title_name_maxlength") > 0 Then
                                r = New System.Text.RegularExpressions.Regex( _
                                                        ".*title_name_maxlength\s*=\s*(?<flag>[0-9]+);.*", _
                                                        System.Text.RegularExpressions.RegexOptions.IgnoreCase Or _
                                                        System.Text.RegularExpressions.RegexOptions.Singleline)
                                m = r.Match(str_html)
                                If m.Success AndAlso IsNumeric(m.Groups("flag").Value.Trim) Then
                                    TitleLength = CInt(m.Groups("flag").Value.Trim)
                                End If
                            End If

                            ' "= new Array(" is exactly 12 characters, so the line must end with
                            ' it; a trailing space after the parenthesis means no match. Example:
                            ' "var genre_text = new Array(" trims down to "genre_text".
                            If Microsoft.VisualBasic.Right(str_html, 12) = "= new Array(" Then
                                Dim tmpWk = str_html.Replace("var", "").Replace("= new Array(", "").Trim

                                ' Each builder gets the same reader sr, so any lines it reads are
                                ' consumed and this loop continues after them. A name that matches
                                ' no Case is skipped, and its element lines are then read here as
                                ' ordinary lines.
                                Select Case tmpWk
                                    Case "genre_text"              : Make_ArrayList(sr, ary_Genre)
                                    Case "genre_value"             : Make_ArrayList(sr, ary_Genre_value)
                                    Case "bcmedia_text"            : Make_ArrayList(sr, ary_Broadcast)
                                    Case "bcmedia_value"           : Make_ArrayList(sr, ary_Broadcast_value)
                                    Case "uva_ch_text"             : Make_ArrayList(sr, ary_uva_ch_text)
                                    Case "uva_ch_value"            : Make_ArrayList(sr, ary_uva_ch_value)
                                    Case "bsa_ch_text"             : Make_ArrayList(sr, ary_bsa_ch_text)
                                    Case "bsa_ch_value"            : Make_ArrayList(sr, ary_bsa_ch_value)
                                    Case "uvd_ch_text"             : Make_ArrayList(sr, ary_uvd_ch_text)
                                    Case "uvd_ch_value"            : Make_ArrayList(sr, ary_uvd_ch_value)
                                    Case "bsd_ch_text"             : Make_ArrayList(sr, ary_bsd_ch_text)
                                    Case "bsd_ch_value"            : Make_ArrayList(sr, ary_bsd_ch_value)
                                    Case "csd_ch_text"             : Make_ArrayList(sr, ary_csd_ch_text)
                                    Case "csd_ch_value"            : Make_ArrayList(sr, ary_csd_ch_value)
                                    Case "l1_ch_text"              : Make_ArrayList(sr, ary_l1_ch_text)
                                    Case "l1_ch_value"             : Make_ArrayList(sr, ary_l1_ch_value)
                                    Case "l2_ch_text"              : Make_ArrayList(sr, ary_l2_ch_text)
                                    Case "l2_ch_value"             : Make_ArrayList(sr, ary_l2_ch_value)
                                    Case "l3_ch_text"              : Make_ArrayList(sr, ary_l3_ch_text)
                                    Case "l3_ch_value"             : Make_ArrayList(sr, ary_l3_ch_value)
                                    Case "date1_text"
                                        Make_ArrayList(sr, ary_Date1)

                                        ' After ary_Date1 is filled, this selects the first
                                        ' cmb_Date1 item containing "毎", the weekday name for
                                        ' dtp_Date and "曜日". If no item matches, the current
                                        ' selection stays.
                                        For i As Integer = 0 To cmb_Date1.Items.Count - 1
                                            If InStr(cmb_Date1.Items.Item(i).ToString, "毎" & Weekday_Name(Weekday(dtp_Date.Value)) & "曜日") <> 0 Then
                                                cmb_Date1.SelectedIndex = i
                                                Exit For
                                            End If
                                        Next

                                    ' date_text and date1_text both fill ary_Date1, and date_value
                                    ' and date1_value both fill ary_Date1_value, so a page that
                                    ' holds both forms adds to the same lists.
                                    Case "date_text"              : Make_ArrayDateList(sr, ary_Date1)
                                    Case "date1_value"            : Make_ArrayList(sr, ary_Date1_value)
                                    Case "date_value"             : Make_ArrayDateList(sr, ary_Date1_value)
                                    Case "media_text"             : Make_ArrayList(sr, ary_Disc)
                                    Case "media_value"            : Make_ArrayList(sr, ary_Disc_value)
                                    Case "vrate_text"             : Make_ArrayList(sr, ary_Vbitrate)
                                    Case "vrate_value"            : Make_ArrayList(sr, ary_Vbitrate_value)
                                    Case "amode_text"             : Make_ArrayList(sr, ary_Amode)
                                    Case "amode_value"            : Make_ArrayList(sr, ary_Amode_value)
                                    Case "mutechapter_text"       : Make_ArrayList(sr, ary_BAutoChapter)
                                    Case "mutechapter_value"      : Make_ArrayList(sr, ary_BAutoChapter_value)
                                    Case "magicchapter_text"      : Make_ArrayList(sr, ary_MagicChapter)
                                    Case "magicchapter_value"     : Make_ArrayList(sr, ary_MagicChapter_value)
                                    Case "cmchapter_text"         : Make_ArrayList(sr, ary_CM_Chapter)
                                    Case "cmchapter_value"        : Make_ArrayList(sr, ary_CM_Chapter_value)
                                    Case "mvchapter_text"         : Make_ArrayList(sr, ary_BAudioAutoChapter)
                                    Case "mvchapter_value"        : Make_ArrayList(sr, ary_BAudioAutoChapter_value)
                                    Case "dvdchapter_text"        : Make_ArrayList(sr, ary_BDvdAutoChapter)
                                    Case "dvdchapter_value"       : Make_ArrayList(sr, ary_BDvdAutoChapter_value)
                                    Case "aspect_text"            : Make_ArrayList(sr, ary_Aspect)
                                    Case "aspect_value"           : Make_ArrayList(sr, ary_Aspect_value)
                                    ' The bVPerform and hrate arrays are two names for the same
                                    ' lists, so either form of the page fills ary_BVPerform.
                                    Case "bVPerform_text", "hrate_text" : Make_ArrayList(sr, ary_BVPerform)
                                    Case "bVPerform_value", "hrate_value" : Make_ArrayList(sr, ary_BVPerform_value)
                                    Case "hdd_folder_text"         : Make_ArrayList(sr, ary_Folder)
                                    Case "hdd_folder_value"        : Make_ArrayList(sr, ary_Folder_value)
                                    Case "rec_priority_text"       : Make_ArrayList(sr, ary_Rec_priority)
                                    Case "rec_priority_value"      : Make_ArrayList(sr, ary_Rec_priority_value)
                                    Case "auto_del_text"           : Make_ArrayList(sr, ary_Auto_delete)
                                    Case "auto_del_value"          : Make_ArrayList(sr, ary_Auto_delete_value)
                                    Case "dvdr_text"               : Make_ArrayList(sr, ary_Dvdr)
                                    Case "dvdr_value"              : Make_ArrayList(sr, ary_Dvdr_value)
                                    Case "lvoice_text"             : Make_ArrayList(sr, ary_LVoice)
                                    Case "lvoice_value"            : Make_ArrayList(sr, ary_LVoice_value)

                                    ' With RD_Model_EXT True the edge arrays are not read, and
                                    ' their element lines go past this loop as ordinary lines.
                                    Case "edge_text"
                                        If cls_Config.RD_Model_EXT = False Then
                                            Make_ArrayList(sr, ary_Edge_left)
                                        End If
                                    Case "edge_value"
                                        If cls_Config.RD_Model_EXT = False Then
                                            Make_ArrayList(sr, ary_Edge_left_value)
                                        End If

                                End Select
                            End If
                        Loop
                    End Using
                End Using

                ' This body-text check runs only when FormFlag is True. On a match it shows the
                ' message and returns before Get_Flag is set, leaving the lists cleared or partly
                ' filled.
                If InStr(page_html, "Unauthorized") > 0 Then
                    MessageBox.Show("認証に失敗しました。IDとパスをご確認ください", "認証エラー", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                    MessageBoxDefaultButton.Button1)

                    Exit Sub
                End If

            End If

            ' Get_Flag is also set True when FormFlag is False, where it only means the page was
            ' fetched and was not empty.
            Get_Flag = True
            ' With FormFlag False, str_html still holds the whole page here, so the full response
            ' is logged.
            WriteText(str_html, "\RESERVE_RD_POST_LOG.txt", True, False)

        Catch ex As Exception
            ' Any failure in the request, reading or parsing ends here. Callers see Get_Flag False
            ' and the error text is recorded under this method's name.
            Write_Error("get_rd_rsvinfo3", ex.Message)
            Get_Flag = False
        End Try

    End Sub

End Class
