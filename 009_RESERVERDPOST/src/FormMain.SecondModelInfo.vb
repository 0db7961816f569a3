' Fetches pages from a recorder's web interface over HTTP and parses the script embedded in the
' second page to fill the form's option lists and title length limit. get_rd_rsvinfo2 gets an
' Authorization value through rd_connect when none is held, then issues two GET requests through
' the shared webreq field and reads each response with enc_jis. When FormFlag is True it clears
' every option list and scans the page line by line. Script variable declarations are matched by
' text, and the open reader is handed to Make_ArrayList or Make_ArrayDateList, which consume the
' array lines that follow. Get_Flag tells callers the outcome: True after a full pass, False when
' an exception is caught, and left as it was on the early exits.
Imports System
Imports System.IO
Imports System.Web
Imports System.Net
Imports System.Text
Imports System.Net.Mail
Imports System.Text.RegularExpressions

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

#Region " 変数定義 "

    'システム設定

    'システム設定値

    'テレビチャンネル

    'タイトルバー表示文字数

    'Regex

    'Encode

#End Region

#Region " メニュー・ツールバー "

    '予約情報収集(サブ)
    Private Sub get_rd_rsvinfo2(ByVal rsv_count As String, ByVal FormFlag As Boolean) 'FormFlag:True(FormLoad)
        ' Holds the current response text, later each line being scanned, so its meaning changes
        ' through the method.
        Dim body As String = ""
        Dim postdata As String = ""

        ' Any failure in the requests or the parsing falls to the Catch at the end, which logs it
        ' and sets Get_Flag to False.
        Try
            body = ""
            ' Auth is shared state that survives between calls, so rd_connect is only asked for
            ' credentials while none have been obtained. An empty result leaves the request to go
            ' out without an Authorization header.
            If Auth = "" Then
                Auth = rd_connect(RootPath & "/" & pgno & FileName3 & rsv_count, "GET")
            End If

            ' The URL is built from SERVER, RootPath, pgno and FileName3 with rsv_count appended.
            ' webreq is a field, so this request replaces any earlier one held there.
            webreq = CType(System.Net.WebRequest.Create("http://" & SERVER & RootPath & "/" & pgno & FileName3 & rsv_count), System.Net.HttpWebRequest)
            webreq.Method = "GET"
            webreq.ContentType = ContentType
            webreq.KeepAlive = True
            ' Timeout is in milliseconds, so 300000 allows five minutes for the recorder to
            ' answer.
            webreq.Timeout = 300000
            webreq.Headers.Add(HttpRequestHeader.Pragma, "no-cache")
            webreq.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows XP)"
            webreq.Referer = "http://" & SERVER & "/"
            ' The header is added only when Auth is non-empty, so the request can still be sent
            ' without credentials.
            If Auth <> "" Then
                webreq.Headers.Add(HttpRequestHeader.Authorization, Auth)
            End If
            ' Each stream and the response are wrapped in Using, so the connection is released
            ' even when ReadToEnd throws.
            Using response As System.Net.HttpWebResponse = CType(webreq.GetResponse(), System.Net.HttpWebResponse)
                Using st As Stream = response.GetResponseStream()
                    Using sr As New System.IO.StreamReader(st, enc_jis)
                        body = sr.ReadToEnd()
                    End Using
                End Using
            End Using

            ' The first page's text is discarded here, and only the FileName4 page that follows is
            ' parsed. The first request still has to finish, because a failure in it jumps
            ' straight to the Catch.
            body = ""
            ' Auth was normally set before the first request, so this only calls rd_connect again
            ' if that earlier call returned an empty value.
            If Auth = "" Then
                Auth = rd_connect(RootPath & "/" & pgno & FileName4, "GET")
            End If

            ' Same header set-up as the first request but without rsv_count in the path.
            webreq = CType(System.Net.WebRequest.Create("http://" & SERVER & RootPath & "/" & pgno & FileName4), System.Net.HttpWebRequest)
            webreq.Method = "GET"
            webreq.ContentType = ContentType
            webreq.KeepAlive = True
            webreq.Timeout = 300000
            webreq.Headers.Add(HttpRequestHeader.Pragma, "no-cache")
            webreq.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows XP)"
            webreq.Referer = "http://" & SERVER & "/"
            If Auth <> "" Then
                webreq.Headers.Add(HttpRequestHeader.Authorization, Auth)
            End If
            Using response As System.Net.HttpWebResponse = CType(webreq.GetResponse(), System.Net.HttpWebResponse)
                Using st As Stream = response.GetResponseStream()
                    Using sr As New System.IO.StreamReader(st, enc_jis)
                        body = sr.ReadToEnd()
                    End Using
                End Using
            End Using

            ' An empty page ends the method without touching Get_Flag, so callers see whatever
            ' value it held before.
            If body.Length = 0 Then Exit Sub

            ' Only the form-load path rebuilds the lists. When FormFlag is False the page is not
            ' parsed, and the method only sets Get_Flag and logs the whole body.
            If FormFlag Then
                ' Every list is emptied first, so the Add and Make_ArrayList calls below append to
                ' a clean list rather than to entries from an earlier load.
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

                ' The per-broadcast channel text and value lists are cleared in pairs, matching
                ' the _text and _value script arrays they are filled from.
                ary_uva_ch_text.Clear()
                ary_uva_ch_value.Clear()
                ary_bsa_ch_text.Clear()
                ary_bsa_ch_value.Clear()
                ary_uvd_ch_text.Clear()
                ary_uvd_ch_value.Clear()
                ary_bsd_ch_text.Clear()
                ary_bsd_ch_value.Clear()
                ary_csd_ch_text.Clear()
                ary_csd_ch_value.Clear()
                ary_l1_ch_text.Clear()
                ary_l1_ch_value.Clear()
                ary_l2_ch_text.Clear()
                ary_l2_ch_value.Clear()
                ary_l3_ch_text.Clear()
                ary_l3_ch_value.Clear()

                ' The whole second page is written to the log before parsing begins.
                ClassMain.WriteText(body, "\RESERVE_RD_POST_LOG.txt", True, False)

                ' page keeps the full text, because body is overwritten by each line in the loop.
                ' The authorization check after the loop needs the whole page.
                Dim page As String = body
                ' The text is encoded back to bytes with the same enc_jis encoding, so the
                ' StreamReader below decodes it to the same characters and can be read line by
                ' line.
                Dim tmp As Byte() = enc_jis.GetBytes(body)

                Using ms As New MemoryStream()
                    ' This exit also leaves Get_Flag unchanged. It can only be reached if encoding
                    ' a non-empty body yields no bytes.
                    If tmp.Length = 0 Then Exit Sub
                    ms.Write(tmp, 0, tmp.Length)
                    ms.Position = 0

                    '予約一覧の1行目を取得する
                    Using sr As New StreamReader(ms, enc_jis) '文字コード引数にSJISのEncodingオブジェクト
                        Dim obj As Object
                        Dim i As Integer

                        'ストリームの終わりまで繰り返す
                        Do While sr.EndOfStream <> True
                            ' Body is reused for each line read here, so after the loop it holds
                            ' only the last line of the page. The second log write below sees
                            ' that line, not the whole page.
                            body = sr.ReadLine

                            ' Example: a line containing var double_encode_flg = 2; yields flag 2,
                            ' so ary_Enc_type gets TS and VR, and ary_Vrate gets [TS] and [VR].
                            ' The pattern needs exactly one space on each side of the equals sign,
                            ' and [0-9]* also accepts an empty value, which goes to Case Else.
                            If InStr(body, "var double_encode_flg") > 0 Then
                                r = New System.Text.RegularExpressions.Regex(".*double_encode_flg = (?<flag>[0-9]*);.*", RegexOptions.IgnoreCase Or RegexOptions.Singleline) '正規表現
                                m = r.Match(body) '正規表現にマッチするかどうか調べる 
                                If m.Success = True Then 'マッチした場合
                                    Select Case m.Groups("flag").Value
                                        Case "1"
                                            ' For flag 1, TS and the two Vrate entries are added
                                            ' only when RD_Model_EXT is False. Otherwise
                                            ' ary_Enc_type holds just R1 and R2, and ary_Vrate
                                            ' stays empty.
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
                                        ' Any other flag value, including an empty one, gets the
                                        ' same three encoders and three Vrate entries as flag 3.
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

                            ' Example: var title_name_maxlength = 40; sets TitleLength to 40.
                            ' Unlike the flag pattern, spacing around the equals sign is free and
                            ' at least one digit is required. A digit string too large for Integer
                            ' makes CInt throw, and the Catch then sets Get_Flag to False.
                            If InStr(body, "var title_name_maxlength") > 0 Then
                                r = New System.Text.RegularExpressions.Regex(".*title_name_maxlength\s*=\s*(?<flag>[0-9]+);.*", RegexOptions.IgnoreCase Or RegexOptions.Singleline) '正規表現
                                m = r.Match(body) '正規表現にマッチするかどうか調べる 
                                If m.Success = True Then 'マッチした場合
                                    If IsNumeric(m.Groups("flag").Value.Trim) = True Then
                                        TitleLength = CInt(m.Groups("flag").Value.Trim)
                                    End If
                                End If
                            End If

                            ' A line counts as an array declaration only when it ends exactly with
                            ' this text, so trailing spaces after the parenthesis stop it from
                            ' matching.
                            If Strings.Right(body, 12) = "= new Array(" Then
                                ' Example: var genre_text = new Array( becomes genre_text. Every
                                ' occurrence of var is removed, not only the leading keyword, and
                                ' names not listed in the Select are ignored, with their element
                                ' lines scanned as ordinary lines.
                                obj = body.Replace("var", "").Replace("= new Array(", "").Trim
                                Select Case obj
                                    Case "genre_text"
                                        ' Make_ArrayList is given the same reader that drives this
                                        ' loop, so the array's element lines it reads are consumed
                                        ' there. The next ReadLine here resumes after them.
                                        Make_ArrayList(sr, ary_Genre) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "genre_value"
                                        Make_ArrayList(sr, ary_Genre_value) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "bcmedia_text"
                                        Make_ArrayList(sr, ary_Broadcast) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "bcmedia_value"
                                        Make_ArrayList(sr, ary_Broadcast_value) '中で2行読み込んでいるため、自動的に次の配列要素へ移る

                                    Case "uva_ch_text"
                                        Make_ArrayList(sr, ary_uva_ch_text) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "uva_ch_value"
                                        Make_ArrayList(sr, ary_uva_ch_value) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "bsa_ch_text"
                                        Make_ArrayList(sr, ary_bsa_ch_text) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "bsa_ch_value"
                                        Make_ArrayList(sr, ary_bsa_ch_value) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "uvd_ch_text"
                                        Make_ArrayList(sr, ary_uvd_ch_text) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "uvd_ch_value"
                                        Make_ArrayList(sr, ary_uvd_ch_value) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "bsd_ch_text"
                                        Make_ArrayList(sr, ary_bsd_ch_text) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "bsd_ch_value"
                                        Make_ArrayList(sr, ary_bsd_ch_value) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "csd_ch_text"
                                        Make_ArrayList(sr, ary_csd_ch_text) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "csd_ch_value"
                                        Make_ArrayList(sr, ary_csd_ch_value) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "l1_ch_text"
                                        Make_ArrayList(sr, ary_l1_ch_text) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "l1_ch_value"
                                        Make_ArrayList(sr, ary_l1_ch_value) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "l2_ch_text"
                                        Make_ArrayList(sr, ary_l2_ch_text) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "l2_ch_value"
                                        Make_ArrayList(sr, ary_l2_ch_value) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "l3_ch_text"
                                        Make_ArrayList(sr, ary_l3_ch_text) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "l3_ch_value"
                                        Make_ArrayList(sr, ary_l3_ch_value) '中で2行読み込んでいるため、自動的に次の配列要素へ移る

                                    ' After the date labels are loaded, the first cmb_Date1 item
                                    ' whose text contains the weekly label for dtp_Date's weekday
                                    ' is selected. If no item matches, the selection is left as it
                                    ' was.
                                    Case "date1_text"
                                        Make_ArrayList(sr, ary_Date1) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                        For i = 0 To cmb_Date1.Items.Count - 1
                                            If InStr(cmb_Date1.Items(i).ToString, "毎" & ClassMain.Weekday_Name(Microsoft.VisualBasic.Weekday(dtp_Date.Value)) & "曜日") <> 0 Then
                                                cmb_Date1.SelectedIndex = i
                                                Exit For
                                            End If
                                        Next
                                    ' date_text and date1_text both fill ary_Date1, but through
                                    ' different readers, so whichever declaration the page
                                    ' contains decides the format used.
                                    Case "date_text"
                                        Make_ArrayDateList(sr, ary_Date1)
                                    Case "date1_value"
                                        Make_ArrayList(sr, ary_Date1_value) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    ' Likewise date_value and date1_value both fill
                                    ' ary_Date1_value.
                                    Case "date_value"
                                        Make_ArrayDateList(sr, ary_Date1_value)
                                    Case "media_text"
                                        Make_ArrayList(sr, ary_Disc) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "media_value"
                                        Make_ArrayList(sr, ary_Disc_value) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    ' The vrate arrays go into the Vbitrate lists, while ary_Vrate
                                    ' itself is filled only from double_encode_flg above.
                                    Case "vrate_text"
                                        Make_ArrayList(sr, ary_Vbitrate) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "vrate_value"
                                        Make_ArrayList(sr, ary_Vbitrate_value) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "amode_text"
                                        Make_ArrayList(sr, ary_Amode) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "amode_value"
                                        Make_ArrayList(sr, ary_Amode_value) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "mutechapter_text"
                                        Make_ArrayList(sr, ary_BAutoChapter) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "mutechapter_value"
                                        Make_ArrayList(sr, ary_BAutoChapter_value) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "magicchapter_text"
                                        Make_ArrayList(sr, ary_MagicChapter) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "magicchapter_value"
                                        Make_ArrayList(sr, ary_MagicChapter_value) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "cmchapter_text"
                                        Make_ArrayList(sr, ary_CM_Chapter) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "cmchapter_value"
                                        Make_ArrayList(sr, ary_CM_Chapter_value) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "mvchapter_text"
                                        Make_ArrayList(sr, ary_BAudioAutoChapter) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "mvchapter_value"
                                        Make_ArrayList(sr, ary_BAudioAutoChapter_value) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "dvdchapter_text"
                                        Make_ArrayList(sr, ary_BDvdAutoChapter) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "dvdchapter_value"
                                        Make_ArrayList(sr, ary_BDvdAutoChapter_value) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "aspect_text"
                                        Make_ArrayList(sr, ary_Aspect) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "aspect_value"
                                        Make_ArrayList(sr, ary_Aspect_value) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    ' Both script names feed the same pair of lists, so a page
                                    ' carrying either spelling fills ary_BVPerform.
                                    Case "bVPerform_text", "hrate_text"
                                        Make_ArrayList(sr, ary_BVPerform) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "bVPerform_value", "hrate_value"
                                        Make_ArrayList(sr, ary_BVPerform_value) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "hdd_folder_text"
                                        Make_ArrayList(sr, ary_Folder) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "hdd_folder_value"
                                        Make_ArrayList(sr, ary_Folder_value) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "rec_priority_text"
                                        Make_ArrayList(sr, ary_Rec_priority) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "rec_priority_value"
                                        Make_ArrayList(sr, ary_Rec_priority_value) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "auto_del_text"
                                        Make_ArrayList(sr, ary_Auto_delete) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "auto_del_value"
                                        Make_ArrayList(sr, ary_Auto_delete_value) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "dvdr_text"
                                        Make_ArrayList(sr, ary_Dvdr) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "dvdr_value"
                                        Make_ArrayList(sr, ary_Dvdr_value) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "lvoice_text"
                                        Make_ArrayList(sr, ary_LVoice) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "lvoice_value"
                                        Make_ArrayList(sr, ary_LVoice_value) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                    Case "edge_text"
                                        ' When RD_Model_EXT is True the edge arrays are not read
                                        ' through Make_ArrayList. Their element lines are then
                                        ' scanned by the main loop and add nothing.
                                        If cls_Config.RD_Model_EXT = False Then
                                            Make_ArrayList(sr, ary_Edge_left) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                        End If
                                    Case "edge_value"
                                        If cls_Config.RD_Model_EXT = False Then
                                            Make_ArrayList(sr, ary_Edge_left_value) '中で2行読み込んでいるため、自動的に次の配列要素へ移る
                                        End If
                                End Select
                            End If
                        Loop 'この間にmake_ArrayListで1行ずつ今の記録状況として読み込み
                    End Using
                End Using

                ' This check runs only on the FormFlag path and only after parsing. It looks at
                ' the saved full page, since body now holds a single line. Exiting here leaves
                ' Get_Flag unchanged.
                If InStr(page, "Unauthorized") > 0 Then
                    MessageBox.Show("認証に失敗しました。IDとパスをご確認ください", "認証エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
            End If

            ' Reached when FormFlag is False, or when parsing finished and the page did not
            ' contain Unauthorized.
            Get_Flag = True

            ' With FormFlag False, body still holds the full second page, so the whole page is
            ' logged here.
            ClassMain.WriteText(body, "\RESERVE_RD_POST_LOG.txt", True, False)

        Catch ex As Exception
            ' The error is recorded under the method name, and Get_Flag is set to False so callers
            ' can tell the fetch failed.
            ClassMain.Write_Error("get_rd_rsvinfo2", ex.Message)
            Get_Flag = False
        End Try
    End Sub
#End Region

End Class
