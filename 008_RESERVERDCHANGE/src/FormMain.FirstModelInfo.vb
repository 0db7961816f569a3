' Loads a reservation's edit page from the web server named by SERVER and fills the form's
' controls from its HTML. get_rd_rsvinfo1 fetches the page with two GET requests, logs the second
' body, then reads it one line at a time. Flags (folder, onload_folder, select_tag, detail, enc)
' carry state from one line to the next, so an option, script line or textarea line goes to the
' control opened by an earlier line. GetCombo, GetSelectTag and GetInputValue each pull a name or
' value out of one line with a regex, share the form-level r and m fields, and return results
' through ByRef parameters. After the scan, empty controls are hidden, the layout is adjusted, and
' the saved folder is selected.
Option Explicit On

Imports System.Threading
Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions


Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' rsv_count is appended only to the first URL. Combo items and their ary_ lists are filled in
    ''' parallel, so item i of a combo pairs with entry i of its list. This method only appends to
    ''' them; it never clears them.
    ''' </summary>
    Private Sub get_rd_rsvinfo1(ByVal rsv_count As String)
        Dim buf As String = ""

        Dim display As String = ""
        Dim value As String = ""
        Dim tag_name As String = ""
        ' Holds the pieces of an input line split on '<', so each tag on the line is parsed on its
        ' own.
        Dim ary_line As Array
        Dim line As String

        Dim slot As Integer
        ' Filled from separate input tags that may sit on different lines, so the times are
        ' assembled only once both parts are known.
        Dim start_hour As String = ""
        Dim start_minute As String = ""
        Dim end_hour As String = ""
        Dim end_minute As String = ""

        ' True from a named <select> line until a </select> line, so that option lines are routed
        ' by tag_name.
        Dim select_tag As Boolean = False

        ' True only inside the setfolder script function, up to the first line containing "}".
        Dim folder As Boolean = False
        Dim onload_folder As Boolean = False
        Dim folder_name As String = ""

        ' Becomes true once "</script>" is seen inside the textarea scan. Only lines read after
        ' that point are added to detail_body.
        Dim detail As Boolean = False
        Dim detail_body As String = ""

        ' Set when any enc_type line is seen. When it stays False, the encoding controls are
        ' hidden and the channel controls are moved.
        Dim enc As Boolean = False

        Try
            buf = ""

            ' rd_connect gets the path without the host. A non-empty result is sent as the
            ' Authorization header.
            Auth = rd_connect(RootPath & "/" & pgno & FileName3, "GET")

            webreq = DirectCast(WebRequest.Create("http://" & SERVER & RootPath & "/" & pgno & FileName3 & rsv_count), HttpWebRequest)
            webreq.Method = "GET"
            ' HTTP/1.0 with a 300000 ms (five minute) timeout. A non-success status makes
            ' GetResponse throw a WebException, which lands in the Catch below.
            webreq.ProtocolVersion = HttpVersion.Version10
            webreq.ContentType = ContentType
            webreq.KeepAlive = True
            webreq.Timeout = 300000
            webreq.Headers.Add(HttpRequestHeader.Pragma, "no-cache")
            webreq.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows XP)"
            webreq.Referer = "http://" & SERVER & "/"
            If Auth <> "" Then
                webreq.Headers.Add(HttpRequestHeader.Authorization, Auth) '認証部分
            End If

            ' The nested Using blocks dispose the reader, stream and response even if reading
            ' throws.
            Using res As System.Net.HttpWebResponse = DirectCast(webreq.GetResponse(), System.Net.HttpWebResponse)

                Using resStream As Stream = res.GetResponseStream()

                    Using resReader As New StreamReader(resStream, enc_jis)
                        '内容をすべて読み込む
                        buf = resReader.ReadToEnd()
                    End Using

                End Using

            End Using

            ' Cleared before the second request, so only the FileName4 page reaches the empty
            ' check and the parser below.
            buf = ""

            Auth = rd_connect(RootPath & "/" & pgno & FileName4, "GET")

            webreq = DirectCast(WebRequest.Create("http://" & SERVER & RootPath & "/" & pgno & FileName4), HttpWebRequest)
            webreq.Method = "GET"
            webreq.ProtocolVersion = HttpVersion.Version10
            webreq.ContentType = ContentType
            webreq.KeepAlive = True
            webreq.Timeout = 300000
            webreq.Headers.Add(HttpRequestHeader.Pragma, "no-cache")
            webreq.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows XP)"
            webreq.Referer = "http://" & SERVER & "/"
            If Auth <> "" Then
                webreq.Headers.Add(HttpRequestHeader.Authorization, Auth) '認証部分
            End If

            Using res As System.Net.HttpWebResponse = DirectCast(webreq.GetResponse(), System.Net.HttpWebResponse)

                Using resStream As Stream = res.GetResponseStream()

                    Using resReader As New StreamReader(resStream, enc_jis)
                        '内容をすべて読み込む
                        buf = resReader.ReadToEnd()
                    End Using

                End Using

            End Using

            ' With an empty body the method returns and leaves every control as it was.
            If buf.Length = 0 Then
                Exit Sub
            End If

            ' The raw page is written to the change log before any parsing.
            ClassMain.WriteText(buf, "\RESERVE_RD_CHANGE_LOG.txt", True, False)

            ' The text is turned back into bytes with the same enc_jis and wrapped in a
            ' MemoryStream, so a StreamReader can hand it out line by line.
            Dim ary As Byte() = enc_jis.GetBytes(buf)

            ' Stays hidden unless a setfolder function is found, or is hidden again when that
            ' function yields no folders.
            cmb_Folder.Visible = False

            Using ms As New MemoryStream()

                If ary.Length = 0 Then Exit Sub

                ms.Write(ary, 0, ary.Length)
                ms.Position = 0

                Using sr As New StreamReader(ms, enc_jis)

                    ' Each pass reads one line. Several branches call ReadLine again to consume
                    ' the following line, so the checks later in the same pass see that new line,
                    ' not the one the pass began with.
                    While Not (sr.EndOfStream)
                        buf = sr.ReadLine()

                        If InStr(LCase(buf), "function setfolder(code){") > 0 Then
                            cmb_Folder.Visible = True
                            folder = True
                        End If

                        ' The text line adds the combo label and the value line adds the
                        ' ary_Folder entry. They must come as text then value for indexes to
                        ' match. Extension receives a pattern whose group 1 is the quoted text
                        ' after '='.
                        If InStr(LCase(buf), "obj.folder[n].text") > 0 And folder = True Then
                            cmb_Folder.Items.Add(Extension(buf, ".*=""(?<1>[^""]*)"";"))
                            buf = sr.ReadLine()
                        End If

                        If InStr(LCase(buf), "obj.folder[n].value") > 0 And folder = True Then
                            ary_Folder.Add(Extension(buf, ".*=""(?<1>[^""]*)"";"))
                            buf = sr.ReadLine()
                        End If

                        ' Any "}" closes the block. The first folder is selected if any were
                        ' found; otherwise the combo is hidden again.
                        If InStr(LCase(buf), "}") > 0 And folder = True Then
                            If cmb_Folder.Items.Count > 0 Then
                                cmb_Folder.SelectedIndex = 0
                            Else
                                cmb_Folder.Visible = False
                            End If

                            folder = False
                        End If

                        If InStr(LCase(buf), "function onloadfolder(){") > 0 Then
                            onload_folder = True
                        End If

                        ' folder_name comes from a comparison such as obj.folder[i].value=="X".
                        ' The pattern's group 1 captures X, which is later matched against
                        ' ary_Folder.
                        If InStr(LCase(buf), "obj.folder[i].value==") > 0 And onload_folder = True Then
                            folder_name = Extension(buf, ".*==""(?<1>[^""]*)"".*")
                            buf = sr.ReadLine()
                        End If

                        If InStr(LCase(buf), "}") > 0 And onload_folder = True Then
                            onload_folder = False
                        End If

                        ' The loop runs 0 To 50, so it reads up to 51 more lines. detail stays
                        ' True after the loop.
                        If InStr(LCase(buf), "textarea") > 0 Then

                            For ln As Integer = 0 To 50 '50行以内に終了タグがなければドロップアウト

                                buf = sr.ReadLine()

                                If detail = True Then
                                    If InStr(LCase(buf), "</textarea>") > 0 Then
                                        ' Only the text before the first '<' is kept, so a line
                                        ' "abc</textarea>" adds "abc".
                                        detail_body &= buf.Split("<"c)(0)
                                        Exit For
                                    Else
                                        detail_body &= buf
                                    End If
                                End If

                                If InStr(LCase(buf), "</script>") > 0 Then
                                    detail = True
                                End If

                            Next ln

                        End If

                        ' GetSelectTag leaves tag_name unchanged when its regex fails. Only a
                        ' non-empty name opens a select block, and names are lowercased for the
                        ' Select Case below.
                        If InStr(LCase(buf), "select") > 0 Then
                            GetSelectTag(buf, tag_name)
                            If tag_name <> "" Then
                                tag_name = LCase(tag_name)
                                select_tag = True
                            End If
                        End If

                        ' Matches "option" anywhere in the line. Each matching line appends one
                        ' item, and a "selected" line makes that item current. For example, the
                        ' third option marked selected gives SelectedIndex 2 (Count 3 minus 1).
                        If InStr(LCase(buf), "option") > 0 And select_tag = True Then
                            GetCombo(buf, display, value)
                            Select Case tag_name
                                Case Is = "genre"
                                    cmb_Genre.Items.Add(display)
                                    ary_Genre.Add(value)

                                    If InStr(LCase(buf), "selected") > 0 Then
                                        cmb_Genre.SelectedIndex = cmb_Genre.Items.Count - 1
                                    End If
                                Case Is = "channel"
                                    cmb_Channel_list.Items.Add(display)
                                    ary_Channel_list.Add(value)

                                    If InStr(LCase(buf), "selected") > 0 Then
                                        cmb_Channel_list.SelectedIndex = cmb_Channel_list.Items.Count - 1
                                    End If
                                Case Is = "date"
                                    ' Options containing 毎 (every) are weekly choices and go into
                                    ' cmb_Date1. Other options are single dates; only the selected
                                    ' one is used, and it is not added to any list.
                                    If InStr(buf, "毎") > 0 Then
                                        cmb_Date1.Items.Add(display)
                                        ary_Date1.Add(value)

                                        If InStr(LCase(buf), "selected") > 0 Then
                                            cmb_Date1.SelectedIndex = cmb_Date1.Items.Count - 1
                                            rbo_Date.Checked = False
                                            rbo_Week.Checked = True
                                        End If
                                    Else
                                        If InStr(LCase(buf), "selected") > 0 Then

                                            ' The first 10 characters of the value are tried as a
                                            ' date. If they parse, date mode is chosen and the
                                            ' matching weekly entry is selected.
                                            If IsDate(Mid(value, 1, 10)) Then
                                                dtp_Date.Value = CDate(Mid(value, 1, 10))
                                                rbo_Date.Checked = True
                                                rbo_Week.Checked = False

                                                For slot = 0 To cmb_Date1.Items.Count - 1
                                                    ' Weekday with Sunday first gives 1 to 7 for
                                                    ' ClassMain.Weekday_Name. The first cmb_Date1 item
                                                    ' containing 毎 + name + 曜日 is selected. Only weekly
                                                    ' options already read can match, so they must come
                                                    ' before the selected date option.
                                                    If InStr(cmb_Date1.Items(slot).ToString, "毎" & ClassMain.Weekday_Name(Weekday(dtp_Date.Value, FirstDayOfWeek.Sunday)) & "曜日") <> 0 Then
                                                        cmb_Date1.SelectedIndex = slot
                                                        Exit For
                                                    End If
                                                Next slot
                                            End If

                                        End If
                                    End If

                                Case Is = "disc"
                                    cmb_Disc.Items.Add(display)
                                    ary_Disc.Add(value)

                                    If InStr(LCase(buf), "selected") > 0 Then
                                        cmb_Disc.SelectedIndex = cmb_Disc.Items.Count - 1
                                    End If

                                Case Is = "vrate"
                                    cmb_Vrate.Items.Add(display)
                                    ary_Vrate.Add(value)

                                    If InStr(LCase(buf), "selected") > 0 Then
                                        cmb_Vrate.SelectedIndex = cmb_Vrate.Items.Count - 1
                                    End If

                                Case Is = "amode"
                                    cmb_Amode.Items.Add(display)
                                    ary_Amode.Add(value)

                                    If InStr(LCase(buf), "selected") > 0 Then
                                        cmb_Amode.SelectedIndex = cmb_Amode.Items.Count - 1
                                    End If

                                Case Is = "dvdr"
                                    cmb_Dvdr.Items.Add(display)
                                    ary_Dvdr.Add(value)

                                    If InStr(LCase(buf), "selected") > 0 Then
                                        cmb_Dvdr.SelectedIndex = cmb_Dvdr.Items.Count - 1
                                    End If

                                Case Is = "lvoice"
                                    cmb_LVoice.Items.Add(display)
                                    ary_LVoice.Add(value)

                                    If InStr(LCase(buf), "selected") > 0 Then
                                        cmb_LVoice.SelectedIndex = cmb_LVoice.Items.Count - 1
                                    End If

                                Case Is = "bvperform"
                                    cmb_BVPerform.Items.Add(display)
                                    ary_BVPerform.Add(value)

                                    If InStr(LCase(buf), "selected") > 0 Then
                                        cmb_BVPerform.SelectedIndex = cmb_BVPerform.Items.Count - 1
                                    End If

                                Case Is = "bautochapter"
                                    cmb_BAutoChapter.Items.Add(display)
                                    ary_BAutoChapter.Add(value)

                                    If InStr(LCase(buf), "selected") > 0 Then
                                        cmb_BAutoChapter.SelectedIndex = cmb_BAutoChapter.Items.Count - 1
                                    End If

                                Case Is = "magicchapter"
                                    cmb_MagicChapter.Items.Add(display)
                                    ary_MagicChapter.Add(value)

                                    If InStr(LCase(buf), "selected") > 0 Then
                                        cmb_MagicChapter.SelectedIndex = cmb_MagicChapter.Items.Count - 1
                                    End If

                                Case Is = "cmchapter"
                                    cmb_CM_Chapter.Items.Add(display)
                                    ary_CM_Chapter.Add(value)

                                    If InStr(LCase(buf), "selected") > 0 Then
                                        cmb_CM_Chapter.SelectedIndex = cmb_CM_Chapter.Items.Count - 1
                                    End If

                                Case Is = "aspect"
                                    cmb_Aspect.Items.Add(display)
                                    ary_Aspect.Add(value)

                                    If InStr(LCase(buf), "selected") > 0 Then
                                        cmb_Aspect.SelectedIndex = cmb_Aspect.Items.Count - 1
                                    End If

                                Case Is = "bdvdautochapter"
                                    cmb_BDvdAutoChapter.Items.Add(display)
                                    ary_BDvdAutoChapter.Add(value)

                                    If InStr(LCase(buf), "selected") > 0 Then
                                        cmb_BDvdAutoChapter.SelectedIndex = cmb_BDvdAutoChapter.Items.Count - 1
                                    End If

                                Case Is = "baudioautochapter"
                                    cmb_BAudioAutoChapter.Items.Add(display)
                                    ary_BAudioAutoChapter.Add(value)

                                    If InStr(LCase(buf), "selected") > 0 Then
                                        cmb_BAudioAutoChapter.SelectedIndex = cmb_BAudioAutoChapter.Items.Count - 1
                                    End If

                            End Select
                        End If

                        ' Checked after the option handling, so an option on the same line as
                        ' </select> is still added before the block closes.
                        If InStr(LCase(buf), "</select>") > 0 Then
                            select_tag = False
                            tag_name = ""
                        End If

                        If InStr(LCase(buf), "input") > 0 Then

                            ' Splitting on '<' lets several inputs on one line each be parsed.
                            ' Pieces without "input" come back with an empty name and are ignored.
                            ary_line = buf.Split("<"c)

                            For Each line In ary_line
                                GetInputValue(line, tag_name, value)
                                Select Case tag_name
                                    ' Unlike select names, these names are compared
                                    ' case-sensitively, exactly as written in the page.
                                    Case Is = "bExec"
                                        If InStr(line, "checked") > 0 Then
                                            chk_BExec.Checked = True
                                        Else
                                            chk_BExec.Checked = False
                                        End If
                                    Case Is = "title_name"
                                        ' Backslashes are stripped from the title value.
                                        txt_Title.Text = value.Replace("\", "")
                                    Case Is = "start_hour"
                                        start_hour = value
                                    Case Is = "start_minute"
                                        start_minute = value
                                    Case Is = "end_hour"
                                        end_hour = value
                                    Case Is = "end_minute"
                                        end_minute = value
                                End Select
                            Next

                        End If

                        ' Runs on every line, so the text boxes update once both parts are known
                        ' and end with the last values read.
                        If start_hour <> "" And start_minute <> "" Then
                            txt_StartTime.Text = start_hour & ":" & start_minute
                        End If

                        If end_hour <> "" And end_minute <> "" Then
                            txt_EndTime.Text = end_hour & ":" & end_minute
                        End If

                        lbl_PreTime.Text = start_hour & ":" & start_minute & "～" & end_hour & ":" & end_minute

                        'エンコードタイプの解析
                        If InStr(LCase(buf), "enc_type") > 0 Then
                            enc = True
                            ' Encoding types are recognised by the image name on the line. A
                            ' "checked" line selects the item just added, and a line naming both
                            ' images adds both items.
                            If InStr(buf, "R1.gif") > 0 Then
                                cmb_Enc_type.Items.Add("R1")

                                If InStr(buf, "checked") > 0 Then
                                    cmb_Enc_type.SelectedIndex = cmb_Enc_type.Items.Count - 1
                                End If
                            End If
                            If InStr(buf, "R2.gif") > 0 Then
                                cmb_Enc_type.Items.Add("R2")

                                If InStr(buf, "checked") > 0 Then
                                    cmb_Enc_type.SelectedIndex = cmb_Enc_type.Items.Count - 1
                                End If
                            End If
                        End If

                    End While

                End Using    'StreamReader

            End Using 'MemoryStream

            ' After the scan, any optional combo (and its label) that received no items is hidden.
            If cmb_Enc_type.Items.Count = 0 Then
                cmb_Enc_type.Visible = False
            End If

            If cmb_MagicChapter.Items.Count = 0 Then
                cmb_MagicChapter.Visible = False
                lbl_MagicChapter.Visible = False
            End If

            If cmb_CM_Chapter.Items.Count = 0 Then
                cmb_CM_Chapter.Visible = False
                lbl_CM_Chapter.Visible = False
            End If

            If cmb_Aspect.Items.Count = 0 Then
                cmb_Aspect.Visible = False
                lbl_Aspect.Visible = False
            End If

            If cmb_BAudioAutoChapter.Items.Count = 0 Then
                cmb_BAudioAutoChapter.Visible = False
                lbl_BAudioAutoChapter.Visible = False
            End If

            If cmb_BDvdAutoChapter.Items.Count = 0 Then
                cmb_BDvdAutoChapter.Visible = False
                lbl_BDvdAutoChapter.Visible = False
            End If

            If cmb_LVoice.Items.Count = 0 Then
                cmb_LVoice.Visible = False
                lbl_LVoice.Visible = False
            End If

            ' "\r\n" is a literal four-character text in VB, not an escape.
            ' Backslash-r-backslash-n sequences in the body are therefore turned into real line
            ' breaks.
            txt_Detail.Text = detail_body.Replace("\r\n", vbNewLine)

            If enc = False Then
                cmb_Enc_type.Visible = False
                lbl_Enc_type.Visible = False
                ' Positions are scaled by DPI. With DPI 1.5, 93*1.5 = 139.5 rounds to 140 and
                ' 122*1.5 = 183, giving (140, 183).
                cmb_Channel_list.Location = New Point(CInt(93 * DPI), CInt(122 * DPI))
                lbl_Channel.Location = New Point(CInt(30 * DPI), CInt(126 * DPI))
            End If

            'フォルダの選択
            For slot = 0 To ary_Folder.Count - 1
                ' Selects the first folder whose value contains folder_name. When folder_name is
                ' "", InStr returns 1, so the first folder is chosen if any exist.
                If InStr(ary_Folder(slot).ToString, folder_name) <> 0 Then
                    cmb_Folder.SelectedIndex = slot
                    Exit For
                End If
            Next

        Catch ex As Exception
            ' Shows the message and writes it with buf to the error log. At that point buf holds
            ' whatever was last read: a response body or a single line.
            MessageBox.Show(ex.Message)
            ClassMain.WriteText(ex.Message & vbCrLf & buf, "\RESERVE_RD_CHANGE_ERRORLOG.txt", False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Clears both outputs, then matches one option tag whose value attribute comes right after
    ''' "option". For example, &lt;option value="3" selected&gt;BS&lt;/option&gt; yields value "3"
    ''' and display "BS". The value stops at a quote, caret or whitespace. Because the leading .* is
    ''' greedy, the last option on the line wins. Exceptions are swallowed, leaving the outputs
    ''' empty.
    ''' </summary>
    Private Sub GetCombo(ByVal html As String, ByRef display As String, ByRef value As String)
        Try
            display = ""
            value = ""
            r = New Regex(".*<(option|OPTION)\svalue\s*=\s*""*(?<value>[^""^\s]*)""*.*>(?<display>.*)</(option|OPTION)>.*", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            m = r.Match(html)
            If m.Success = True Then
                display = m.Groups("display").Value.Trim
                value = m.Groups("value").Value.Trim
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Takes the name attribute of a select tag, so &lt;select name="genre"&gt; gives "genre".
    ''' Without a match, tag_name keeps whatever the caller passed in, and exceptions are swallowed.
    ''' </summary>
    Private Sub GetSelectTag(ByVal html As String, ByRef tag_name As String)
        Try
            r = New Regex(".*<(select|SELECT).*name\s*=\s*""*(?<name>[^""^\s]*)""*.*>.*", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            m = r.Match(html)
            If m.Success = True Then
                tag_name = m.Groups("name").Value.Trim
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Resets both outputs and parses only text containing "input". The value may start with an
    ''' optional backslash and one or more quotes, and runs to the next quote. The name runs to a
    ''' quote or whitespace. The text must contain '&gt;'. For example, input name="title_name"
    ''' value="abc"&gt; gives "title_name" and "abc". A value with no quotes gives "".
    ''' </summary>
    Private Sub GetInputValue(ByVal html As String, ByRef tag_name As String, ByRef value As String)
        tag_name = ""
        value = ""
        Try
            If InStr(LCase(html), "input") > 0 Then
                r = New Regex(".*(input|INPUT).*value\s*=\s*\\?""+(?<value>[^""]*)""?.*>.*", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                m = r.Match(html)
                If m.Success = True Then
                    value = m.Groups("value").Value.Trim
                End If

                r = New Regex(".*(input|INPUT).*name\s*=\s*""?(?<name>[^""^\s]*)""?.*>.*", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                m = r.Match(html)
                If m.Success = True Then
                    tag_name = m.Groups("name").Value.Trim
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
