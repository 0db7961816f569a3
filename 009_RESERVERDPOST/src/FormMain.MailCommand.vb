' Builds a reservation command string from the form's current selections, shows it in
' txt_MailBody, and rebuilds it whenever a listed date, time, title, combo or checkbox control
' changes. The same partial class also holds a POP-before-SMTP login that sends USER, PASS and
' QUIT over a raw TCP socket. It also holds regex extractors that pull captured groups into a
' string or a Hashtable, Shift_JIS Base64 and MD5 hex helpers, and comma join and split helpers.
' The registration button appends one comma-separated line to the Reserve_List file and closes the
' form. Most routines log exceptions through ClassMain.Write_Error instead of rethrowing, so a
' failure leaves the form running with partial or unchanged output.
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.RegularExpressions

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

#Region "配列ArrayList"
#End Region

    ''' <summary>
    ''' Opens a TCP connection to the configured POP host and writes the USER, PASS and QUIT
    ''' commands in a single write. Each command ends with a bare line feed, and no server reply is
    ''' read. If the port setting is not numeric, for example "abc", nothing is sent, because CType
    ''' would otherwise throw. Any failure is logged and the method returns normally.
    ''' </summary>
    Private Sub PopBeforeSMTP()
        Dim tcp As New TcpClient()
        Try
            If IsNumeric(cls_Config.Mail_PopPort) = True Then
                tcp.Connect(cls_Config.Mail_Pop, CType(cls_Config.Mail_PopPort, Integer))
                ' Ending the Using block disposes the writer, which flushes the buffered commands
                ' onto the network stream. The Finally block then closes the client, even when
                ' Connect threw.
                Using sw As New StreamWriter(tcp.GetStream())
                    sw.Write("USER " & cls_Config.Mail_UserID & Chr(10) & _
                            "PASS " & cls_Config.Mail_MailPass & Chr(10) & _
                            "QUIT" & Chr(10))
                End Using
            End If
        Catch ex As Exception
            ClassMain.Write_Error("PopBeforeSMTP", ex.Message)
        Finally
            tcp.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Assembles space-separated tokens into strResult and assigns the result to txt_MailBody only
    ''' at the end, so an exception leaves the previous body untouched. Mail_Type 0 starts with
    ''' "open &lt;pass&gt; prog add"; any other value starts with "dtvopen &lt;pass&gt;". Both
    ''' continue with date, start and end.
    ''' </summary>
    Private Sub Make_MailBody()
        Dim strResult As String = ""
        Try
            If cls_Config.Mail_Type = 0 Then
                strResult = "open "
            Else
                strResult = "dtvopen "
            End If
            strResult &= cls_Config.Mail_RdMailPass & " "

            If cls_Config.Mail_Type = 0 Then
                strResult &= "prog add "
            End If

            ' The date picker value is formatted as eight digits (yyyyMMdd). The times only lose
            ' their colons, so a typed "21:00" becomes "2100 ", and no other validation happens.
            strResult &= Format(dtp_Date.Value, "yyyyMMdd") & " "
            strResult &= txt_StartTime.Text.Replace(":", "") & " "

            strResult &= txt_EndTime.Text.Replace(":", "") & " "

            ' Only Mail_Type 1 takes the short grammar below. Every other value, including 0,
            ' takes the Else branch, which is also the only path that appends the title line.
            If cls_Config.Mail_Type = 1 Then
                '放送局
                Select Case cmb_Broadcast.Text
                    Case "地上アナログ"
                        ' "CH" is removed and the rest trimmed, so analog channel text "12CH"
                        ' yields "TA12 ".
                        strResult &= "TA" & cmb_Channel_list.Text.Replace("CH", "").Trim() & " "
                    Case "地上デジタル"
                        strResult &= "TD" & cmb_Channel_list.Text.Replace("CH", "").Trim() & " "
                    Case Else
                        strResult &= cmb_Channel_list.Text.Replace("CH", "").Trim() & " "
                End Select

                ' This token is appended unconditionally in the Mail_Type 1 grammar.
                strResult &= "H1 "

                '画質
                If cls_Config.RD_Model = 0 Then
                    Select Case Mid(cmb_Vrate.Text, 1, 2)
                        Case "SP"
                            strResult &= "SP "
                        Case "LP"
                            strResult &= "LP "
                        Case Else
                            strResult &= "TS "
                    End Select
                Else
                    Select Case Mid(cmb_Vbitrate.Text, 1, 2)
                        Case "SP"
                            strResult &= "SP "
                        Case "LP"
                            strResult &= "LP "
                        Case Else
                            strResult &= "TS "
                    End Select
                End If

                ' Stereo adds nothing, L and R both add "M ", and any other text adds "MS ". The
                ' token is skipped entirely when ary_LVoice is empty.
                If ary_LVoice.Count > 0 Then
                    Select Case cmb_LVoice.Text
                        Case "ステレオ"
                        Case "L"
                            strResult &= "M "
                        Case "R"
                            strResult &= "M "
                        Case Else
                            strResult &= "MS "

                    End Select
                End If

            Else
                '放送局
                If cls_Config.RD_Model = 0 Then
                    ' For RD_Model 0, both "CH" and "ine" are removed, so "Line1" becomes "L1 ".
                    ' Replace is case-sensitive, so other spellings pass through unchanged.
                    strResult &= cmb_Channel_list.Text.Replace("CH", "").Replace("ine", "").Trim() & " "
                Else
                    ' The "D" prefix carries no trailing space, so terrestrial digital channel
                    ' "21" becomes "D21 ".
                    Select Case cmb_Broadcast.Text
                        Case "地上デジタル"
                            strResult &= "D"
                    End Select
                    strResult &= cmb_Channel_list.Text.Replace("CH", "").Trim() & " "
                End If

                ' RD_Model 0 passes the encoder text through verbatim. Other models translate TS1
                ' or TS to RT1, TS2 to RT2, RE or R1 to R1, and R2 to R2; unmatched text adds
                ' nothing.
                If ary_Enc_type.Count > 0 Then
                    If cls_Config.RD_Model = 0 Then
                        strResult &= cmb_Enc_type.Text & " "
                    Else
                        Select Case cmb_Enc_type.Text
                            Case "TS1", "TS"
                                strResult &= "RT1 "
                            Case "TS2"
                                strResult &= "RT2 "
                            Case "RE", "R1"
                                strResult &= "R1 "
                            Case "R2"
                                strResult &= "R2 "
                        End Select
                    End If
                End If

                ' The mode token is added only when the encoder text is exactly "RE" and cmb_Vrate
                ' holds exactly "[VR]" or "[TSE]".
                If cmb_Enc_type.Text = "RE" Then
                    Select Case cmb_Vrate.Text
                        Case "[VR]"
                            strResult &= "PVR "
                        Case "[TSE]"
                            strResult &= "PTSE "
                    End Select
                End If

                '録画優先度
                If cmb_Rec_priority.Visible = True Then
                    ' Priority requires both a visible combo and a non-empty list; text other than
                    ' the two handled labels adds nothing.
                    If ary_Rec_priority.Count > 0 Then
                        Select Case cmb_Rec_priority.Text
                            Case "ふつう"
                                strResult &= "YS "
                            Case "最優先"
                                strResult &= "YX "
                        End Select
                    End If
                End If

                'レート
                If cls_Config.RD_Model = 0 Then
                    ' For the manual "MN" rate, dots are stripped before reading from the third
                    ' character, so "MN5.0" becomes "MN50", then "50", then "VM50 ". Other models
                    ' emit a rate only while cmb_Vbitrate is enabled.
                    Select Case Mid(cmb_Vrate.Text, 1, 2)
                        Case "SP"
                            strResult &= "VS "
                        Case "LP"
                            strResult &= "VL "
                        Case "A1"
                            strResult &= "VA1 "
                        Case "A2"
                            strResult &= "VA2 "
                        Case "DL"
                            strResult &= "VD "
                        Case "MN"
                            strResult &= "VM" & Mid(cmb_Vrate.Text.Replace(".", ""), 3).Trim() & " "
                    End Select
                ElseIf cmb_Vbitrate.Enabled = True Then
                    Select Case Mid(cmb_Vbitrate.Text, 1, 2)
                        Case "SP"
                            strResult &= "VS "
                        Case "LP"
                            strResult &= "VL "
                        Case "A1"
                            strResult &= "VA1 "
                        Case "A2"
                            strResult &= "VA2 "
                        Case "DL"
                            strResult &= "VD "
                        Case "MN"
                            strResult &= "VM" & Mid(cmb_Vbitrate.Text.Replace(".", ""), 3).Trim() & " "
                    End Select
                End If
                ' The audio mode token depends on the combo being enabled, not visible; unknown
                ' text adds nothing.
                If cmb_Amode.Enabled = True Then
                    Select Case cmb_Amode.Text
                        Case "M1"
                            strResult &= "A1 "
                        Case "M2"
                            strResult &= "A2 "
                        Case "L-PCM"
                            strResult &= "AL "
                    End Select
                End If
                ' Only the exact text "DVD" selects SD; anything else, including empty text,
                ' selects SH.
                If cmb_Disc.Text = "DVD" Then
                    strResult &= "SD "
                Else
                    strResult &= "SH "
                End If

                If cmb_Auto_delete.Visible = True Then
                    If ary_Auto_delete.Count > 0 Then
                        ' Any text other than "しない", including empty text, produces "KY ".
                        If cmb_Auto_delete.Text = "しない" Then
                            strResult &= "KN "
                        Else
                            strResult &= "KY "
                        End If
                    End If
                End If

                If cmb_Dvdr.Visible = True Then
                    If ary_Dvdr.Count > 0 Then
                        ' Unrecognized text here adds no token, unlike the five-way chapter combo
                        ' further down.
                        Select Case cmb_Dvdr.Text
                            Case "切"
                                strResult &= "DN "
                            Case "主音声"
                                strResult &= "DM "
                            Case "副音声"
                                strResult &= "DS "
                        End Select
                    End If
                End If

                ' One of HY or HN is always emitted in this branch. It is decided by cmb_BVPerform
                ' when its list has items, and otherwise by whether cmb_Vbitrate reads "高レート節約".
                If ary_BVPerform.Count > 0 Then
                    If cmb_BVPerform.Text = "入" Then
                        strResult &= "HY "
                    Else
                        strResult &= "HN "
                    End If
                Else
                    If cmb_Vbitrate.Text = "高レート節約" Then
                        strResult &= "HY "
                    Else
                        strResult &= "HN "
                    End If
                End If

                If cmb_LVoice.Visible = True Then
                    If ary_LVoice.Count > 0 Then
                        ' The four labels map one-to-one to LS, LL, LR and LD, and any other text
                        ' is skipped.
                        Select Case cmb_LVoice.Text
                            Case "ステレオ"
                                strResult &= "LS "
                            Case "L"
                                strResult &= "LL "
                            Case "R"
                                strResult &= "LR "
                            Case "主+副"
                                strResult &= "LD "
                        End Select
                    End If
                End If

                If cmb_BAutoChapter.Visible = True Then
                    ' InStr returns 0 when the substring is absent. An encoder text containing
                    ' "TS" (for example "TS2") or a broadcast text containing "デジタル" therefore
                    ' suppresses this chapter token.
                    If InStr(cmb_Enc_type.Text, "TS") <= 0 Then
                        If InStr(cmb_Broadcast.Text, "デジタル") <= 0 Then
                            If ary_BAutoChapter.Count > 0 Then
                                If cmb_BAutoChapter.Text = "入" Then
                                    strResult &= "CY "
                                Else
                                    strResult &= "CN "
                                End If
                            End If
                        End If
                    End If
                End If

                If cmb_MagicChapter.Visible = True Then
                    ' Both this token and the next one are emitted only when the encoder text is
                    ' exactly "TS2".
                    If cmb_Enc_type.Text = "TS2" Then
                        If ary_MagicChapter.Count > 0 Then
                            If cmb_MagicChapter.Text = "入" Then
                                strResult &= "CMY "
                            Else
                                strResult &= "CMN "
                            End If
                        End If
                    End If

                End If

                If cmb_CM_Chapter.Visible = True Then
                    If cmb_Enc_type.Text = "TS2" Then
                        If ary_CM_Chapter.Count > 0 Then
                            If cmb_CM_Chapter.Text = "入" Then
                                strResult &= "CPY "
                            Else
                                strResult &= "CPN "
                            End If
                        End If
                    End If
                End If

                If cmb_Edge_left.Visible = True Then
                    If ary_Edge_left.Count > 0 Then
                        If cmb_Edge_left.Text = "入" Then
                            strResult &= "ELY "
                        Else
                            strResult &= "ELN "
                        End If
                    End If
                End If

                If cmb_Aspect.Visible = True Then
                    If ary_Aspect.Count > 0 Then
                        ' Only the exact label "16:9固定" gives P169; every other value, including
                        ' empty text, gives P43.
                        If cmb_Aspect.Text = "16:9固定" Then
                            strResult &= "P169 "
                        Else
                            strResult &= "P43 "
                        End If
                    End If
                End If

                If cmb_BDvdAutoChapter.Visible = True Then
                    If ary_BDvdAutoChapter.Count > 0 Then
                        ' Case Else maps unmatched text to "CDN ", the same as "切". The minute
                        ' labels use full-width digits and must match exactly.
                        Select Case cmb_BDvdAutoChapter.Text
                            Case "切"
                                strResult &= "CDN "
                            Case "５分"
                                strResult &= "CD5 "
                            Case "１０分"
                                strResult &= "CD10 "
                            Case "１５分"
                                strResult &= "CD15 "
                            Case "２０分"
                                strResult &= "CD20 "
                            Case Else
                                strResult &= "CDN "
                        End Select
                    End If
                End If

                If cmb_BAudioAutoChapter.Visible = True Then
                    If ary_BAudioAutoChapter.Count > 0 Then
                        If cmb_BAudioAutoChapter.Text = "入" Then
                            strResult &= "CAY "
                        Else
                            strResult &= "CAN "
                        End If
                    End If
                End If

                ' The RY or RN token is tied to ary_Enc_type having items, not to the checkbox
                ' being visible.
                If ary_Enc_type.Count > 0 Then
                    If chk_BExec.Checked = True Then
                        strResult &= "RY "
                    Else
                        strResult &= "RN "
                    End If
                End If
                ' The title goes on a second line after CRLF and is inserted unchanged, so the
                ' body is the command line followed by the title line.
                strResult &= ControlChars.CrLf & txt_Title.Text
            End If

            txt_MailBody.Text = strResult
        Catch ex As Exception
            ClassMain.Write_Error("Make_MailBody", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each handler below rebuilds the whole body from scratch. The Validated events fire when
    ''' focus leaves a text box, not on each keystroke. Controls not listed here, such as
    ''' cmb_Broadcast, cmb_Vrate and cmb_Enc_type, do not trigger a rebuild through these handlers.
    ''' </summary>
    Private Sub dtp_Date_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dtp_Date.ValueChanged
        Make_MailBody()
    End Sub

    Private Sub txt_StartTime_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txt_StartTime.Validated, _
                                                                                              txt_Title.Validated, _
                                                                                              txt_EndTime.Validated
        Make_MailBody()
    End Sub

    Private Sub cmb_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmb_Channel_list.SelectedIndexChanged, _
                                                                                              cmb_Disc.SelectedIndexChanged, _
                                                                                              cmb_Vbitrate.SelectedIndexChanged, _
                                                                                              cmb_Amode.SelectedIndexChanged, _
                                                                                              cmb_Rec_priority.SelectedIndexChanged, _
                                                                                              cmb_Auto_delete.SelectedIndexChanged, _
                                                                                              cmb_CM_Chapter.SelectedIndexChanged, _
                                                                                              cmb_MagicChapter.SelectedIndexChanged, _
                                                                                              cmb_BAudioAutoChapter.SelectedIndexChanged, _
                                                                                              cmb_Edge_left.SelectedIndexChanged, _
                                                                                              cmb_LVoice.SelectedIndexChanged, _
                                                                                              cmb_Dvdr.SelectedIndexChanged, _
                                                                                              cmb_BAutoChapter.SelectedIndexChanged, _
                                                                                              cmb_BDvdAutoChapter.SelectedIndexChanged, _
                                                                                              cmb_Aspect.SelectedIndexChanged, _
                                                                                              cmb_BVPerform.SelectedIndexChanged
        Make_MailBody()
    End Sub

    Private Sub chk_BExec_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_BExec.CheckedChanged
        Make_MailBody()
    End Sub

    ''' <summary>
    ''' Compiles the pattern case-insensitively and walks every match, overwriting strResult with
    ''' group 1 each time, so the last match wins. Pattern "id=(\d+)" on "id=1 id=2" returns "2". No
    ''' match, or an invalid pattern (which is logged), returns "".
    ''' </summary>
    Private Function Extension(ByVal strTag As String, ByVal strPattern As String) As String
        Dim r As Regex
        Dim m As Match
        Dim strResult As String = ""

        Try
            r = New Regex(strPattern, RegexOptions.IgnoreCase Or RegexOptions.Compiled)
            m = r.Match(strTag)

            While m.Success
                strResult = m.Groups(1).Value
                m = m.NextMatch()
            End While
        Catch ex As Exception
            ClassMain.Write_Error("Extension", ex.Message)
        End Try
        Return strResult

    End Function

    ''' <summary>
    ''' For each match in order, every named group with a non-empty value overwrites the same key in
    ''' hash_Data, so later matches win and empty captures keep earlier values. A group name absent
    ''' from the pattern reads as an empty value, so its key is left as it was. The caller's
    ''' Hashtable is mutated in place.
    ''' </summary>
    Private Sub Extension_RD(ByVal strTag As String, ByVal strPattern As String, ByRef hash_Data As Hashtable)
        Dim r As Regex
        Dim m As Match
        Try
            r = New Regex(strPattern, RegexOptions.IgnoreCase Or RegexOptions.Compiled)
            m = r.Match(strTag)

            While m.Success
                If m.Groups("ID").Value <> "" Then
                    hash_Data("ID") = m.Groups("ID").Value
                End If
                If m.Groups("RUN_FLAG").Value <> "" Then
                    hash_Data("RUN_FLAG") = m.Groups("RUN_FLAG").Value
                End If
                If m.Groups("TITLE").Value <> "" Then
                    hash_Data("TITLE") = m.Groups("TITLE").Value
                End If
                If m.Groups("TUNER").Value <> "" Then
                    hash_Data("TUNER") = m.Groups("TUNER").Value
                End If
                If m.Groups("CHANNEL").Value <> "" Then
                    hash_Data("CHANNEL") = m.Groups("CHANNEL").Value
                End If
                If m.Groups("DATE").Value <> "" Then
                    hash_Data("DATE") = m.Groups("DATE").Value
                End If
                If m.Groups("START_TIME").Value <> "" Then
                    hash_Data("START_TIME") = m.Groups("START_TIME").Value
                End If
                If m.Groups("END_TIME").Value <> "" Then
                    hash_Data("END_TIME") = m.Groups("END_TIME").Value
                End If
                If m.Groups("PRIORITY").Value <> "" Then
                    hash_Data("PRIORITY") = m.Groups("PRIORITY").Value
                End If
                If m.Groups("ENCHO_FLAG").Value <> "" Then
                    hash_Data("ENCHO_FLAG") = m.Groups("ENCHO_FLAG").Value
                End If

                m = m.NextMatch()
            End While
        Catch ex As Exception
            ClassMain.Write_Error("Extension_RD", ex.Message)
        End Try

    End Sub

    Private Function base64cnv(ByVal str As String) As String
        ' Converts text to Shift_JIS bytes and then to Base64, so "abc" becomes "YWJj".
        Dim bytes As Byte() = System.Text.Encoding.GetEncoding("shift_jis").GetBytes(str)
        Return System.Convert.ToBase64String(bytes)
    End Function

    Private Function MD5_Hash(ByVal instr As String) As String
        Dim md5CSP As New System.Security.Cryptography.MD5CryptoServiceProvider()
        ' Input is hashed as ASCII bytes, so characters outside ASCII are replaced before hashing.
        ' The 16 hash bytes become 32 lowercase hex characters through the "x2" format.
        Dim btData() As Byte = md5CSP.ComputeHash(System.Text.Encoding.ASCII.GetBytes(instr))
        Dim strResult As New System.Text.StringBuilder()
        Dim currentByte As Byte
        For Each currentByte In btData
            strResult.Append(currentByte.ToString("x2"))
        Next
        Return strResult.ToString
    End Function

    ''' <summary>
    ''' Joins cells with commas and ends the row with CRLF; an empty list returns "". Commas inside
    ''' cells become full-width "，" so each cell stays one field. maxColumn serves only to suppress
    ''' the separator before the first cell. If an element is not a String, the cast throws, the
    ''' error is logged, and the text built so far is returned.
    ''' </summary>
    Private Function ArrayToString(ByVal arr As ArrayList) As String
        Dim strResult As String = ""
        Dim maxColumn As Integer
        Dim strCell As String = ""

        maxColumn = 0
        Try
            If arr.Count > 0 Then
                For Each strCell In arr
                    If maxColumn > 0 Then
                        strResult &= ","
                    End If
                    strResult &= strCell.Replace(",", "，")
                    maxColumn += 1
                Next
                strResult &= ControlChars.CrLf
            End If
        Catch ex As Exception
            ClassMain.Write_Error("ArrayToString", ex.Message)
        End Try
        Return strResult
    End Function

    ''' <summary>
    ''' Splits on the ASCII comma only, so "a,b," yields three items, the last one empty. Full-width
    ''' commas and any trailing CRLF remain inside the cells, and an empty input returns an empty
    ''' list.
    ''' </summary>
    Private Function StringToArray(ByVal str As String) As ArrayList
        Dim ary_Result As New ArrayList
        Dim ary_Source As Array = Nothing

        Try
            If str <> "" Then
                ary_Source = str.Split(","c)
                For Each str In ary_Source
                    ary_Result.Add(str)
                Next
            End If
        Catch ex As Exception
            ClassMain.Write_Error("StringToArray", ex.Message)
        End Try
        Return ary_Result

    End Function

    ''' <summary>
    ''' Hands strPostData to Make_Post_Data1 for RD_Model 0 or to Make_Post_Data2 for models 1 and
    ''' 2. For any other model, the post data field is empty. The rest of the line is gathered from
    ''' the form before it is appended to Reserve_List.
    ''' </summary>
    Private Sub btn_RegistList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_RegistList.Click
        Dim strPostData As String = ""
        Dim strWrite As String = ""
        Dim strBroadcast As String = ""
        Dim strDate As String = ""

        Select Case cls_Config.RD_Model
            Case 0
                Make_Post_Data1(strPostData)
            Case 1, 2
                Make_Post_Data2(strPostData)
        End Select

        ' The broadcast field joins whichever of the broadcast and channel combos are visible,
        ' separated by one space, for example "地上デジタル 21CH". It is empty when neither combo is
        ' visible.
        If cmb_Broadcast.Visible = True Then
            strBroadcast = cmb_Broadcast.Text
        End If
        If cmb_Channel_list.Visible = True Then
            If strBroadcast <> "" Then
                strBroadcast &= " "
            End If
            strBroadcast &= cmb_Channel_list.Text
        End If

        ' rbo_Date chooses between the picker's display text and the cmb_Date1 text as the stored
        ' date.
        If rbo_Date.Checked = True Then
            strDate = dtp_Date.Text
        Else
            strDate = cmb_Date1.Text
        End If

        ' Fields are broadcast, title, date, start, end and post data. Only the title has its
        ' commas replaced with full-width ones; the other fields are written verbatim.
        strWrite &= strBroadcast & "," & _
                    txt_Title.Text.Replace(",", "，") & "," & _
                    strDate & "," & _
                    txt_StartTime.Text & "," & _
                    txt_EndTime.Text & "," & _
                    strPostData & ControlChars.CrLf
        ' AppendAllText creates the file if it is absent. An exception here is not caught, so the
        ' confirmation message and Me.Close never run.
        File.AppendAllText(Reserve_List, strWrite, enc_jis)
        MessageBox.Show("予約待機に登録しました")
        Me.Close()
    End Sub

End Class
