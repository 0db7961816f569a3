' Loads the settings of an existing reservation from the web pages at SERVER into this edit form.
' get_rd_rsvinfo2 sends two HTTP GETs, logs the second response, and scans that response line by
' line for JavaScript-style "var name = value;" assignments and "name = new Array(" blocks. Scalar
' values go into the form's m_* fields, and each array block is handed with the shared reader to
' Make_Combo, Make_Combo_Week or Make_ArrayList. After the scan, Make_Channel2 runs and the
' selections, times, title and radio buttons are set from the stored values, with
' cls_Config.RD_Model_EXT choosing which controls take part.
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form


    '    画面内コントロール初期値取得 2008.11.07
    '----------------------------------------------
    Private Sub get_rd_rsvinfo2(ByVal rsv_count As String)
        ' rsv_count is appended unchanged to the first request's path. These locals stay empty
        ' when the response lacks the matching line, and the time and encoder steps after the scan
        ' depend on that.
        Dim list_string As String = ""
        Dim strText As String = ""
        Dim recS_hour As String = ""
        Dim recS_min As String = ""
        Dim recE_hour As String = ""
        Dim recE_min As String = ""
        ' Holds the double_encode_flg digits. It picks the encoder items during the scan and later
        ' maps m_encoder to a list position, so it must outlive the read loop.
        Dim dvdr_model_enc As String = ""

        Try

            list_string = ""
            ' rd_connect gets the requested path (without rsv_count) and the method, and its
            ' result goes into the form-level Auth field. An empty result means no Authorization
            ' header is added.
            Auth = rd_connect(RootPath & "/" & pgno & FileName3, "GET")
            ' The first request appends rsv_count to the page path. webreq is a form-level field,
            ' and the second request replaces it.
            webreq = CType(WebRequest.Create("http://" & SERVER & RootPath & "/" & pgno & FileName3 & rsv_count), HttpWebRequest)

            webreq.Method = "GET"
            webreq.ProtocolVersion = HttpVersion.Version10
            webreq.ContentType = ContentType
            webreq.KeepAlive = True
            webreq.Timeout = 5 * 60000
            webreq.Headers.Add(HttpRequestHeader.Pragma, "no-cache")

            ' Browser-like User-Agent and Referer headers are sent with both requests.
            webreq.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows XP)"
            webreq.Referer = "http://" & SERVER & "/"
            If Auth <> "" Then
                webreq.Headers.Add(HttpRequestHeader.Authorization, Auth)
            End If

            ' GetResponse throws a WebException for error status codes such as 401, which leaves
            ' the method through the Catch below. The body is decoded with enc_jis.
            Using w_res As WebResponse = webreq.GetResponse
                Using stm As Stream = w_res.GetResponseStream
                    Using sr As New StreamReader(stm, enc_jis)
                        list_string = sr.ReadToEnd
                    End Using
                End Using
            End Using

            ' The first body is read to the end and then dropped here; only the second response is
            ' parsed.
            list_string = ""
            ' The second request targets FileName4 with no rsv_count and gets its own Auth value
            ' from rd_connect for that path.
            Auth = rd_connect(RootPath & "/" & pgno & FileName4, "GET")
            webreq = CType(WebRequest.Create("http://" & SERVER & RootPath & "/" & pgno & FileName4), HttpWebRequest)

            webreq.Method = "GET"
            webreq.ProtocolVersion = HttpVersion.Version10
            webreq.ContentType = ContentType
            webreq.KeepAlive = True
            webreq.Timeout = 5 * 60000
            webreq.Headers.Add(HttpRequestHeader.Pragma, "no-cache")

            webreq.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows XP)"
            webreq.Referer = "http://" & SERVER & "/"
            If Auth <> "" Then
                webreq.Headers.Add(HttpRequestHeader.Authorization, Auth)
            End If
            Using w_res As WebResponse = webreq.GetResponse
                Using stm As Stream = w_res.GetResponseStream
                    Using sr As New StreamReader(stm, enc_jis)
                        list_string = sr.ReadToEnd
                    End Using
                End Using
            End Using


            ' An empty second response leaves every control untouched. Any other response is
            ' written in full to the change log before parsing.
            If list_string.Length = 0 Then Exit Sub
            WriteText(list_string, "\RESERVE_RD_CHANGE_LOG.txt", True, False)

            ' Re-encoding with enc_jis and reading it back through a MemoryStream gives a
            ' StreamReader over the text. The scan can then go line by line, and the array helpers
            ' can keep reading from the same reader.
            Dim buffer As Byte() = enc_jis.GetBytes(list_string)

            Using mstr As New MemoryStream
                ' Exit Sub inside the Using block still disposes the stream.
                If buffer.Length = 0 Then Exit Sub
                mstr.Write(buffer, 0, buffer.Length)
                mstr.Position = 0
                ' str stays open for the whole scan and is the reader handed to every array helper
                ' below.
                Using str As New StreamReader(mstr, enc_jis)
                    Dim regex As Regex
                    Dim match As Match

                    ' Each pass reads one line and tests it against every pattern below. One line
                    ' can hit several tests, and when the same m_* field is assigned more than
                    ' once, the last assignment in the response wins.
                    While Not str.EndOfStream

                        list_string = str.ReadLine

                        ' double_encode_flg rebuilds both encoder combos from scratch. The regex
                        ' needs exactly one space on each side of "=" and accepts zero digits, so
                        ' an empty flag falls into Case Else.
                        If InStr(list_string, "var double_encode_flg") > 0 Then '【種別】
                            regex = New Regex(".*double_encode_flg = (?<flag>[0-9]*);.*", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                            match = regex.Match(list_string)
                            If match.Success Then
                                cmb_Enc_type.Items.Clear()
                                cmb_Vrate.Items.Clear()
                                dvdr_model_enc = match.Groups("flag").Value
                                ' Case 1 under RD_Model_EXT adds only R1 and R2 and leaves
                                ' cmb_Vrate empty; otherwise TS comes first. Case 3 and Case Else
                                ' add the same three items to each combo.
                                Select Case dvdr_model_enc
                                    Case "1" '地上/BS[アナ]
                                        If Not cls_Config.RD_Model_EXT Then
                                            cmb_Enc_type.Items.Add("TS")
                                            cmb_Vrate.Items.Add("[TS]")
                                            cmb_Vrate.Items.Add("[VR]")
                                        End If
                                        cmb_Enc_type.Items.Add("R1")
                                        cmb_Enc_type.Items.Add("R2")

                                    Case "2"        '地上/BS[デジ]
                                        cmb_Enc_type.Items.Add("TS")
                                        cmb_Enc_type.Items.Add("VR")
                                        cmb_Vrate.Items.Add("[TS]")
                                        cmb_Vrate.Items.Add("[VR]")
                                    Case "3"        'UX420以外
                                        cmb_Enc_type.Items.Add("TS1")
                                        cmb_Enc_type.Items.Add("RE")
                                        cmb_Enc_type.Items.Add("TS2")
                                        cmb_Vrate.Items.Add("[TS]")
                                        cmb_Vrate.Items.Add("[VR]")
                                        cmb_Vrate.Items.Add("[TSE]")
                                    Case Else       'UX420
                                        cmb_Enc_type.Items.Add("TS1")
                                        cmb_Enc_type.Items.Add("RE")
                                        cmb_Enc_type.Items.Add("TS2")
                                        cmb_Vrate.Items.Add("[TS]")
                                        cmb_Vrate.Items.Add("[VR]")
                                        cmb_Vrate.Items.Add("[TSE]")


                                End Select
                                ' cmb_Vrate gets no selection under RD_Model_EXT; in case 1 it has
                                ' no items at all. cmb_Enc_type has at least two items in every
                                ' case, so index 0 is valid.
                                If Not cls_Config.RD_Model_EXT Then
                                    cmb_Vrate.SelectedIndex = 0
                                End If
                                cmb_Enc_type.SelectedIndex = 0
                            End If
                        End If
                        If InStr(list_string, "var title_name_maxlength") > 0 Then '【タイトル文字数】
                            ' This pattern allows any whitespace around "=" and needs at least one
                            ' digit. The same line also contains "var title_name", so the
                            ' m_title_name test further down catches it as well.
                            regex = New Regex(".*title_name_maxlength\s*=\s*(?<flag>[0-9]+);.*", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                            match = regex.Match(list_string)
                            If match.Success Then
                                If IsNumeric(match.Groups("flag").Value.Trim) Then
                                    Me.txt_Title.MaxLength = CInt(match.Groups("flag").Value.Trim)
                                End If
                            End If
                        End If

                        ' When video_format, magic_cpt_flg, cm_cpt_flg or multiplex_cpt_flg is 0,
                        ' the matching combo and label are hidden. A nonzero value leaves
                        ' visibility as it was, because nothing here makes them visible again.
                        If InStr(list_string, "var video_format") > 0 Then 'BD-AudioTrack
                            regex = New Regex(".*video_format\s*=\s*(?<flag>[0-9]+);.*", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                            match = regex.Match(list_string)
                            If match.Success Then
                                If match.Groups("flag").Value.Trim = "0" Then
                                    Me.cmb_BDvdAutoChapter.Visible = False
                                    lbl_BDvdAutoChapter.Visible = False
                                End If
                            End If
                        End If

                        If InStr(list_string, "var magic_cpt_flg") > 0 Then '【マジックチャプター】
                            regex = New Regex(".*magic_cpt_flg\s*=\s*(?<flag>[0-9]+);.*", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                            match = regex.Match(list_string)
                            If match.Success Then
                                If match.Groups("flag").Value.Trim = "0" Then
                                    Me.cmb_MagicChapter.Visible = False
                                    Me.lbl_MagicChapter.Visible = False
                                End If
                            End If
                        End If

                        If InStr(list_string, "var cm_cpt_flg") > 0 Then
                            regex = New Regex(".*cm_cpt_flg\s*=\s*(?<flag>[0-9]+);.*", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                            match = regex.Match(list_string)
                            If match.Success Then
                                If match.Groups("flag").Value.Trim = "0" Then
                                    Me.cmb_CM_Chapter.Visible = False
                                    Me.lbl_CM_Chapter.Visible = False
                                End If
                            End If
                        End If


                        If InStr(list_string, "var multiplex_cpt_flg") > 0 Then
                            regex = New Regex(".*multiplex_cpt_flg\s*=\s*(?<flag>[0-9]+);.*", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                            match = regex.Match(list_string)
                            If match.Success Then
                                If match.Groups("flag").Value.Trim = "0" Then
                                    Me.cmb_BAudioAutoChapter.Visible = False
                                    lbl_BAudioAutoChapter.Visible = False
                                End If
                            End If
                        End If

                        ' The trailing space keeps this test from matching longer names that begin
                        ' with "encoder". CutValue pulls out the assigned value for this and every
                        ' scalar setting below.
                        If InStr(list_string, "var encoder ") > 0 Then 'エンコード種別
                            m_encoder = CutValue(list_string)
                        End If

                        ' This is a substring test, so a title_name_maxlength line also matches.
                        ' m_title_name ends up with CutValue of whichever of those lines comes
                        ' last.
                        If InStr(list_string, "var title_name") > 0 Then
                            m_title_name = CutValue(list_string)
                        End If
                        If InStr(list_string, "var title_detail") > 0 Then
                            m_title_detail = CutValue(list_string)
                        End If
                        ' The four time parts stay local. They are combined into the time boxes
                        ' and the label only after the scan.
                        If InStr(list_string, "var rec_start_hour") > 0 Then
                            recS_hour = CutValue(list_string)
                        End If
                        If InStr(list_string, "var rec_start_min") > 0 Then
                            recS_min = CutValue(list_string)
                        End If
                        If InStr(list_string, "var rec_end_hour") > 0 Then
                            recE_hour = CutValue(list_string)
                        End If
                        If InStr(list_string, "var rec_end_min") > 0 Then
                            recE_min = CutValue(list_string)
                        End If
                        If InStr(list_string, "var genre_current") > 0 Then
                            m_genre_current = CutValue(list_string)
                        End If
                        If InStr(list_string, "var bcmedia_current") > 0 Then
                            m_bcmedia_current = CutValue(list_string)
                        End If

                        ' These eight *_ch_current values are indexes. After the scan, the first
                        ' one above zero, in this order, selects the channel.
                        If InStr(list_string, "var uva_ch_current") > 0 Then
                            m_uva_ch_current = CutValue(list_string)
                        End If
                        If InStr(list_string, "var bsa_ch_current") > 0 Then
                            m_bsa_ch_current = CutValue(list_string)
                        End If
                        If InStr(list_string, "var uvd_ch_current") > 0 Then
                            m_uvd_ch_current = CutValue(list_string)
                        End If
                        If InStr(list_string, "var bsd_ch_current") > 0 Then
                            m_bsd_ch_current = CutValue(list_string)
                        End If
                        If InStr(list_string, "var csd_ch_current") > 0 Then
                            m_csd_ch_current = CutValue(list_string)
                        End If
                        If InStr(list_string, "var l1_ch_current") > 0 Then
                            m_l1_ch_current = CutValue(list_string)
                        End If
                        If InStr(list_string, "var l2_ch_current") > 0 Then
                            m_l2_ch_current = CutValue(list_string)
                        End If
                        If InStr(list_string, "var l3_ch_current") > 0 Then
                            m_l3_ch_current = CutValue(list_string)
                        End If
                        If InStr(list_string, "var maiyoubi_flg") > 0 Then
                            m_maiyoubi_flg = CutValue(list_string)
                        End If
                        ' "date_" and "date1" are different prefixes, so each of these lines sets
                        ' only one of the two fields.
                        If InStr(list_string, "var date_current") > 0 Then
                            m_date_current = CutValue(list_string)
                        End If
                        If InStr(list_string, "var date1_current") > 0 Then
                            m_date1_current = CutValue(list_string)
                        End If

                        If InStr(list_string, "var media_current") > 0 Then
                            m_media_current = CutValue(list_string)
                        End If
                        If InStr(list_string, "var vrate_current") > 0 Then
                            m_vrate_current = CutValue(list_string)
                        End If
                        If InStr(list_string, "var amode_current") > 0 Then
                            m_amode_current = CutValue(list_string)
                        End If
                        If InStr(list_string, "var dvdr_current") > 0 Then
                            m_dvdr_current = CutValue(list_string)
                        End If
                        If InStr(list_string, "var lvoice_current") > 0 Then
                            m_lvoice_current = CutValue(list_string)
                        End If
                        If InStr(list_string, "var hrate_current") > 0 Then
                            m_hrate_current = CutValue(list_string)
                        End If
                        If InStr(list_string, "var aspect_current") > 0 Then
                            m_aspect_current = CutValue(list_string)
                        End If
                        If InStr(list_string, "var mutechapter_current") > 0 Then
                            m_mutechapter_current = CutValue(list_string)
                        End If
                        If InStr(list_string, "var dvdchapter_current") > 0 Then
                            m_dvdchapter_current = CutValue(list_string)
                        End If
                        If InStr(list_string, "var mvchapter_current") > 0 Then
                            m_mvchapter_current = CutValue(list_string)
                        End If
                        If InStr(list_string, "var magicchapter_current") > 0 Then 'マジックチャプター
                            m_magicchapter_current = CutValue(list_string)
                        End If
                        If InStr(list_string, "var cmchapter_current") > 0 Then 'CM短縮
                            m_cmchapter_current = CutValue(list_string)
                        End If

                        If InStr(list_string, "var edge_current") > 0 Then '切り取り
                            m_edge_current = CutValue(list_string)
                        End If
                        If InStr(list_string, "var folder_current") > 0 Then
                            m_folder_current = CutValue(list_string)
                        End If
                        If InStr(list_string, "var t_link_current") > 0 Then 'to Tレコ
                            m_t_link_current = CutValue(list_string)
                        End If
                        If InStr(list_string, "var auto_del_current") > 0 Then
                            m_auto_del_current = CutValue(list_string)
                        End If
                        If InStr(list_string, "var rec_priority_current") > 0 Then
                            m_rec_priority_current = CutValue(list_string)
                        End If
                        If InStr(list_string, "var video_es_current") > 0 Then 'ﾓﾆﾀ画質
                            m_video_es_current = CutValue(list_string)
                        End If
                        If InStr(list_string, "var audio_es_current") > 0 Then 'ﾓﾆﾀ音声
                            m_audio_es_current = CutValue(list_string)
                        End If
                        If InStr(list_string, "var sport_current") > 0 Then 'スポーツモード
                            m_sport_current = CutValue(list_string)
                        End If

                        ' An array block starts with a line that ends in exactly the 12 characters
                        ' "= new Array(". The name is found by removing every "var" and that
                        ' suffix, then trimming. For example, "var genre_text = new Array(" gives
                        ' "genre_text".
                        If Strings.Right(list_string, 12) = "= new Array(" Then
                            Dim TagName As Object
                            TagName = list_string.Replace("var", "").Replace("= new Array(", "").Trim

                            ' Each helper receives the shared reader str, so any lines it reads
                            ' are never seen by this loop. Text arrays go to combo boxes and value
                            ' arrays go to the parallel ary_* lists. Names not listed are ignored,
                            ' and their element lines are scanned like any other line.
                            Select Case TagName
                                Case "genre_text"
                                    Call Make_Combo(Me.cmb_Genre, str)

                                Case "genre_value"
                                    Call Make_ArrayList(str, Me.ary_Genre)

                                ' This default pick of the second item is overwritten by
                                ' m_bcmedia_current after the scan.
                                Case "bcmedia_text"
                                    Call Make_Combo(Me.cmb_Broadcast, str)
                                    If cmb_Broadcast.Items.Count > 1 Then
                                        cmb_Broadcast.SelectedIndex = 1
                                    End If

                                Case "bcmedia_value"
                                    Call Make_ArrayList(str, Me.ary_Broadcast)

                                Case "uva_ch_text"
                                    Call Make_ArrayList(str, Me.ary_uva_ch_text)

                                Case "uva_ch_value"
                                    Call Make_ArrayList(str, Me.ary_uva_ch_value)

                                Case "bsa_ch_text"
                                    Call Make_ArrayList(str, Me.ary_bsa_ch_text)

                                Case "bsa_ch_value"
                                    Call Make_ArrayList(str, Me.ary_bsa_ch_value)

                                Case "uvd_ch_text"
                                    Call Make_ArrayList(str, Me.ary_uvd_ch_text)

                                Case "uvd_ch_value"
                                    Call Make_ArrayList(str, Me.ary_uvd_ch_value)

                                Case "bsd_ch_text"
                                    Call Make_ArrayList(str, Me.ary_bsd_ch_text)

                                Case "bsd_ch_value"
                                    Call Make_ArrayList(str, Me.ary_bsd_ch_value)

                                Case "csd_ch_text"
                                    Call Make_ArrayList(str, Me.ary_csd_ch_text)

                                Case "csd_ch_value"
                                    Call Make_ArrayList(str, Me.ary_csd_ch_value)

                                Case "l1_ch_text"
                                    Call Make_ArrayList(str, Me.ary_l1_ch_text)

                                Case "l1_ch_value"
                                    Call Make_ArrayList(str, Me.ary_l1_ch_value)

                                Case "l2_ch_text"
                                    Call Make_ArrayList(str, Me.ary_l2_ch_text)

                                Case "l2_ch_value"
                                    Call Make_ArrayList(str, Me.ary_l2_ch_value)

                                Case "l3_ch_text"
                                    Call Make_ArrayList(str, Me.ary_l3_ch_text)

                                Case "l3_ch_value"
                                    Call Make_ArrayList(str, Me.ary_l3_ch_value)

                                ' Under RD_Model_EXT the date labels go straight into cmb_Date1
                                ' through Make_Combo_Week. Otherwise they are kept in
                                ' ary_Date_text for the date picker after the scan. date_value and
                                ' date1_value both fill ary_Date1.
                                Case "date_text"
                                    If Not cls_Config.RD_Model_EXT Then
                                        Call Make_ArrayList(str, Me.ary_Date_text)
                                    Else
                                        Call Make_Combo_Week(Me.cmb_Date1, str)
                                    End If
                                Case "date1_text"
                                    Call Make_Combo(Me.cmb_Date1, str)
                                Case "date_value", "date1_value"
                                    Call Make_ArrayList(str, Me.ary_Date1)

                                Case "media_text"
                                    Call Make_Combo(Me.cmb_Disc, str)

                                Case "media_value"
                                    Call Make_ArrayList(str, Me.ary_Disc)

                                Case "vrate_text"
                                    Call Make_Combo(Me.cmb_Vbitrate, str)

                                Case "vrate_value"
                                    Call Make_ArrayList(str, Me.ary_Vbitrate)

                                Case "amode_text"
                                    Call Make_Combo(Me.cmb_Amode, str)

                                Case "amode_value"
                                    Call Make_ArrayList(str, Me.ary_Amode)

                                Case "mutechapter_text"
                                    Call Make_Combo(Me.cmb_BAutoChapter, str)

                                Case "mutechapter_value"
                                    Call Make_ArrayList(str, Me.ary_BAutoChapter)

                                ' From here, several arrays are filled for only one setting of
                                ' RD_Model_EXT. The matching SelectedIndex assignments after the
                                ' scan are guarded by the same condition.
                                Case "magicchapter_text"
                                    If Not cls_Config.RD_Model_EXT Then
                                        Call Make_Combo(Me.cmb_MagicChapter, str)
                                    End If
                                Case "magicchapter_value"
                                    If Not cls_Config.RD_Model_EXT Then
                                        Call Make_ArrayList(str, Me.ary_MagicChapter)
                                    End If

                                Case "cmchapter_text"
                                    If Not cls_Config.RD_Model_EXT Then
                                        Call Make_Combo(Me.cmb_CM_Chapter, str)
                                    End If
                                Case "cmchapter_value"
                                    If Not cls_Config.RD_Model_EXT Then
                                        Call Make_ArrayList(str, Me.ary_CM_Chapter)
                                    End If


                                Case "mvchapter_text"
                                    If cls_Config.RD_Model_EXT Then
                                        Call Make_Combo(Me.cmb_BAudioAutoChapter, str)
                                    End If
                                Case "mvchapter_value"
                                    If cls_Config.RD_Model_EXT Then
                                        Call Make_ArrayList(str, Me.ary_BAudioAutoChapter)
                                    End If

                                Case "dvdchapter_text"
                                    If cls_Config.RD_Model_EXT Then
                                        Call Make_Combo(Me.cmb_BDvdAutoChapter, str)
                                    End If
                                Case "dvdchapter_value"
                                    If cls_Config.RD_Model_EXT Then
                                        Call Make_ArrayList(str, Me.ary_BDvdAutoChapter)
                                    End If


                                Case "aspect_text"
                                    If cls_Config.RD_Model_EXT Then
                                        Call Make_Combo(Me.cmb_Aspect, str)
                                    End If
                                Case "aspect_value"
                                    If cls_Config.RD_Model_EXT Then
                                        Call Make_ArrayList(str, Me.ary_Aspect)
                                    End If

                                ' The bVPerform and hrate arrays both feed cmb_BVPerform and
                                ' ary_BVPerform. Its selection is set from m_hrate_current only
                                ' under RD_Model_EXT.
                                Case "bVPerform_text"
                                    Call Make_Combo(cmb_BVPerform, str)

                                Case "bVPerform_value"
                                    Call Make_ArrayList(str, Me.ary_BVPerform)

                                Case "hrate_text"
                                    Call Make_Combo(Me.cmb_BVPerform, str)

                                Case "hrate_value"
                                    Call Make_ArrayList(str, Me.ary_BVPerform)

                                ' cmb_Folder's item text is later compared with m_folder_current
                                ' instead of being indexed.
                                Case "hdd_folder_text"
                                    Call Make_Combo(Me.cmb_Folder, str)

                                Case "hdd_folder_value"
                                    Call Make_ArrayList(str, Me.ary_Folder)

                                Case "rec_priority_text"
                                    If Not cls_Config.RD_Model_EXT Then
                                        Call Make_Combo(Me.cmb_Rec_priority, str)
                                    End If

                                Case "rec_priority_value"
                                    If Not cls_Config.RD_Model_EXT Then
                                        Call Make_ArrayList(str, Me.ary_Rec_priority)
                                    End If

                                Case "auto_del_text"
                                    If Not cls_Config.RD_Model_EXT Then
                                        Call Make_Combo(Me.cmb_Auto_delete, str)
                                    End If

                                Case "auto_del_value"
                                    If Not cls_Config.RD_Model_EXT Then
                                        Call Make_ArrayList(str, Me.ary_Auto_delete)
                                    End If

                                Case "dvdr_text"
                                    Call Make_Combo(Me.cmb_Dvdr, str)

                                Case "dvdr_value"
                                    Call Make_ArrayList(str, Me.ary_Dvdr)

                                Case "lvoice_text"
                                    Call Make_Combo(Me.cmb_LVoice, str)

                                Case "lvoice_value"
                                    Call Make_ArrayList(str, Me.ary_LVoice)

                                Case "edge_text"
                                    If Not cls_Config.RD_Model_EXT Then
                                        Call Make_Combo(Me.cmb_Edge_left, str)
                                    End If

                                Case "edge_value"
                                    If Not cls_Config.RD_Model_EXT Then
                                        Call Make_ArrayList(str, Me.ary_Edge_left)
                                    End If

                            End Select
                        End If
                    End While

                End Using
            End Using

            '-------------------------------------
            Call Make_Channel2()
            '-------------------------------------

            Me.cmb_Genre.SelectedIndex = CInt(m_genre_current)

            ' From here on, stored strings become selections through CInt. An empty or non-numeric
            ' value throws InvalidCastException, and an index past the list throws
            ' ArgumentOutOfRangeException. Either one skips every later step and lands in the
            ' Catch.
            If Not cls_Config.RD_Model_EXT Then
                ' The first ten characters of the chosen label are tested as a date, which is
                ' enough for a label starting with a yyyy/MM/dd form. Anything else falls back to
                ' the current time.
                If IsDate(Mid(ary_Date_text(CInt(m_date_current)), 1, 10)) = True Then
                    dtp_Date.Value = CDate(Mid(ary_Date_text(CInt(m_date_current)), 1, 10))
                Else
                    dtp_Date.Value = Now()
                End If
                ' In this mode cmb_Date1 was filled from date1_text during the scan.
                Me.cmb_Date1.SelectedIndex = CInt(m_date1_current)


            Else
                ' Under RD_Model_EXT, an index above 10 is treated as a specific date. The picker
                ' is set from ary_Date1, then cmb_Date1 moves to the first item containing "毎",
                ' the weekday name and "曜日". If no item matches, the selection is unchanged.
                If CInt(m_date_current) > 10 Then
                    If IsDate(Mid(ary_Date1(CInt(m_date_current)), 1, 10)) = True Then
                        dtp_Date.Value = CDate(Mid(ary_Date1(CInt(m_date_current)), 1, 10))
                    Else
                        dtp_Date.Value = Now()
                    End If
                    For i As Integer = 0 To cmb_Date1.Items.Count - 1
                        ' Weekday with vbSunday numbers Sunday as 1, and that number is passed to
                        ' Weekday_Name.
                        If InStr(cmb_Date1.Items(i).ToString, "毎" & Weekday_Name(Weekday(dtp_Date.Value, vbSunday)) & "曜日") <> 0 Then
                            cmb_Date1.SelectedIndex = i
                            Exit For
                        End If
                    Next
                Else
                    ' Indexes up to 10 select a cmb_Date1 item directly.
                    cmb_Date1.SelectedIndex = CInt(m_date_current)
                End If

            End If

            ' Each of these selections depends on its combo having been filled from the matching
            ' *_text array during the scan.
            Me.cmb_Disc.SelectedIndex = CInt(m_media_current)

            Me.cmb_Vbitrate.SelectedIndex = CInt(m_vrate_current)

            Me.cmb_Amode.SelectedIndex = CInt(m_amode_current)


            Me.cmb_Dvdr.SelectedIndex = CInt(m_dvdr_current)

            Me.cmb_LVoice.SelectedIndex = CInt(m_lvoice_current)

            ' cmb_BVPerform is filled in both modes but is selected only under RD_Model_EXT.
            If cls_Config.RD_Model_EXT Then
                Me.cmb_BVPerform.SelectedIndex = CInt(m_hrate_current)
            End If

            Me.cmb_BAutoChapter.SelectedIndex = CInt(m_mutechapter_current)

            If cls_Config.RD_Model_EXT Then
                cmb_Aspect.SelectedIndex = CInt(m_aspect_current)
                cmb_BDvdAutoChapter.SelectedIndex = CInt(m_dvdchapter_current)
                cmb_BAudioAutoChapter.SelectedIndex = CInt(m_mvchapter_current)
            End If

            If Not cls_Config.RD_Model_EXT Then
                cmb_MagicChapter.SelectedIndex = CInt(m_magicchapter_current)
                cmb_CM_Chapter.SelectedIndex = CInt(m_cmchapter_current)
                cmb_Edge_left.SelectedIndex = CInt(m_edge_current)
                cmb_Auto_delete.SelectedIndex = CInt(m_auto_del_current)
                cmb_Rec_priority.SelectedIndex = CInt(m_rec_priority_current)
            End If

            ' The folder is matched by item text rather than by index. If no item is equal, the
            ' selection stays as it was.
            For i As Integer = 0 To cmb_Folder.Items.Count - 1
                If cmb_Folder.Items(i).ToString = m_folder_current Then
                    cmb_Folder.SelectedIndex = i
                    Exit For
                End If
            Next

            ' dvdr_model_enc maps m_encoder to a position in the list built during the scan. In
            ' case 1 without RD_Model_EXT the list is TS, R1, R2, so encoder 1 gives index 1 (R1).
            ' With RD_Model_EXT the list is R1, R2, so the same encoder gives 0. Unlisted encoder
            ' values, and Case Else of the flag, keep index 0 from the scan.
            Select Case dvdr_model_enc
                Case "1"
                    Select Case m_encoder
                        Case "3"
                            Me.cmb_Enc_type.SelectedIndex = 0
                        Case "1"
                            Me.cmb_Enc_type.SelectedIndex = If(cls_Config.RD_Model_EXT, 0, 1)
                        Case "2"
                            Me.cmb_Enc_type.SelectedIndex = If(cls_Config.RD_Model_EXT, 1, 2)
                    End Select

                Case "2"
                    Select Case m_encoder
                        Case "3"
                            Me.cmb_Enc_type.SelectedIndex = 0
                        Case "1"
                            Me.cmb_Enc_type.SelectedIndex = 1
                    End Select
                Case "3"
                    Select Case m_encoder
                        Case "3"
                            Me.cmb_Enc_type.SelectedIndex = 0
                        Case "1"
                            Me.cmb_Enc_type.SelectedIndex = 1
                        Case "4"
                            Me.cmb_Enc_type.SelectedIndex = 2
                    End Select
            End Select

            ' The bitrate and audio-mode combos are disabled only when the rate combo shows
            ' "[TS]". Nothing here re-enables them otherwise.
            If Me.cmb_Vrate.Text = "[TS]" Then
                Me.cmb_Vbitrate.Enabled = False
                Me.cmb_Amode.Enabled = False
            End If

            txt_Title.Text = m_title_name

            ' Each time box is filled only when both its hour and minute were read. The label is
            ' always set, so missing parts show as a bare colon: start 21 and 00 with no end gives
            ' "21:00～:".
            If Not (recS_hour = "") And Not (recS_min = "") Then
                Me.txt_StartTime.Text = recS_hour & ":" & recS_min

            End If
            If Not (recE_hour = "") And Not (recE_min = "") Then
                Me.txt_EndTime.Text = recE_hour & ":" & recE_min
            End If
            Me.lbl_PreTime.Text = recS_hour & ":" & recS_min & "～" & recE_hour & ":" & recE_min
            'm_maiyoubi_flg=0 予約指定チェック
            'm_maiyoubi_flg=1 曜日指定チェック
            If m_maiyoubi_flg = "1" Then
                ' Only "1" selects the weekday option. Any other value, including empty, selects
                ' the date option, and both radio states are set explicitly.
                Me.rbo_Week.Checked = True
                Me.rbo_Date.Checked = False
            Else
                Me.rbo_Week.Checked = False
                Me.rbo_Date.Checked = True
            End If
            ' This overrides the index-1 default set while cmb_Broadcast was being filled.
            Me.cmb_Broadcast.SelectedIndex = CInt(m_bcmedia_current)


            ' The list built by Make_Channel2 is selected by the first *_ch_current above zero, in
            ' the order shown. For example, uva 0, bsa 0 and uvd 5 select index 5. If all are zero
            ' the selection stays as it was.
            If Not cls_Config.RD_Model_EXT Then
                If CInt(m_uva_ch_current) > 0 Then
                    Me.cmb_Channel_list.SelectedIndex = CInt(m_uva_ch_current)
                ElseIf CInt(m_bsa_ch_current) > 0 Then
                    Me.cmb_Channel_list.SelectedIndex = CInt(m_bsa_ch_current)
                ElseIf CInt(m_uvd_ch_current) > 0 Then
                    Me.cmb_Channel_list.SelectedIndex = CInt(m_uvd_ch_current)
                ElseIf CInt(m_bsd_ch_current) > 0 Then
                    Me.cmb_Channel_list.SelectedIndex = CInt(m_bsd_ch_current)
                ElseIf CInt(m_csd_ch_current) > 0 Then
                    Me.cmb_Channel_list.SelectedIndex = CInt(m_csd_ch_current)
                ElseIf CInt(m_l1_ch_current) > 0 Then
                    Me.cmb_Channel_list.SelectedIndex = CInt(m_l1_ch_current)
                ElseIf CInt(m_l2_ch_current) > 0 Then
                    Me.cmb_Channel_list.SelectedIndex = CInt(m_l2_ch_current)
                ElseIf CInt(m_l3_ch_current) > 0 Then
                    Me.cmb_Channel_list.SelectedIndex = CInt(m_l3_ch_current)
                End If
            Else
                ' Under RD_Model_EXT the uvd, bsd and csd values are not checked.
                If CInt(m_uva_ch_current) > 0 Then
                    Me.cmb_Channel_list.SelectedIndex = CInt(m_uva_ch_current)
                ElseIf CInt(m_bsa_ch_current) > 0 Then
                    Me.cmb_Channel_list.SelectedIndex = CInt(m_bsa_ch_current)
                ElseIf CInt(m_l1_ch_current) > 0 Then
                    Me.cmb_Channel_list.SelectedIndex = CInt(m_l1_ch_current)
                ElseIf CInt(m_l2_ch_current) > 0 Then
                    Me.cmb_Channel_list.SelectedIndex = CInt(m_l2_ch_current)
                ElseIf CInt(m_l3_ch_current) > 0 Then
                    Me.cmb_Channel_list.SelectedIndex = CInt(m_l3_ch_current)
                End If
            End If

            ' The stored detail text carries the two-character escapes \r\n literally, and they
            ' become real line breaks for the text box.
            Me.txt_Detail.Text = m_title_detail.Replace("\r\n", vbNewLine)

            ' list_string now holds the last line read by the scan loop, not the whole response.
            ' Only that line is searched for "Unauthorized".
            If InStr(list_string, "Unauthorized") > 0 Then
                MessageBox.Show("認証に失敗しました。IDとパスをご確認ください", "認証エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

            End If

        Catch ex As Exception
            ' The message is shown, then written to a separate error log along with list_string.
            ' That holds whichever response text or line it had when the exception occurred.
            MessageBox.Show(ex.Message)
            WriteText(ex.Message & vbNewLine & list_string, "\RESERVE_RD_CHANGE_ERRORLOG.txt", False, False)

        End Try

    End Sub

End Class
