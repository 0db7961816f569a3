Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Net
Imports System.Net.Sockets
Imports System.IO

Partial Public Class FormMain
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Builds an Authorization header value for path by first requesting it without credentials
	''' over a raw socket and reading the server's challenge. The result is a Digest or Basic string
	''' ending in CRLF. It is "" when no challenge line is recognised, or when an exception occurs
	''' before one is. Method and path both enter the Digest hash, so the value only fits a request
	''' with that same method and path.
	''' </summary>
	Private Function rd_connect(ByVal path As String, ByVal Method As String) As String

		Dim auth_str As String
		Dim res_text As String = ""
		auth_str = ""
		Dim a1_text As String
		Dim a2_text As String
		Dim algorithm As String
		Dim header_line As String
		Dim cnonce As String
		Dim end_point As IPEndPoint
		Dim nc As String
		Dim nonce As String
		Dim qop As String
		Dim realm As String
		Dim send_bytes() As Byte
		Dim send_text As String
		Dim recv_bytes() As Byte
		Dim header_array As Array
		Dim digest_response As String
		Dim recv_len As Integer
		Dim M As Match
		Dim RegAuth As Regex

		Try
			Call WriteText(SERVER, "\RESERVE_RD_CHANGE_LOG.txt", True, False)

			' The request is written by hand. "Connection: Close" makes the server end the stream
			' after replying, and that is what ends the receive loop below. The socket goes to
			' RD_IP and RD_PORT, while the Host line carries SERVER.
			send_text = "GET " + path + " HTTP/1.1" + vbCrLf + "Host: " + SERVER + vbCrLf + "Connection: Close" + vbCrLf + vbCrLf
			Call WriteText(send_text, "\RESERVE_RD_CHANGE_LOG.txt", True, False)
			send_bytes = enc_ascii.GetBytes(send_text)

			end_point = New IPEndPoint(IPAddress.Parse(RD_IP), CInt(RD_PORT))
			sock = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
			sock.Connect(end_point)
			sock.Send(send_bytes, send_bytes.Length, SocketFlags.None)

			recv_bytes = New Byte(255) {}
			' Reads 256 bytes at a time and appends each decoded chunk, until Receive returns 0
			' when the peer closes.
			Do
				recv_len = sock.Receive(recv_bytes, recv_bytes.Length, SocketFlags.None)
				If recv_len = 0 Then
					Exit Do
				End If
				res_text &= enc_jis.GetString(recv_bytes, 0, recv_len)
			Loop
			sock.Shutdown(SocketShutdown.Both)
			sock.Close()
			Call WriteText(res_text, "\RESERVE_RD_CHANGE_LOG.txt", True, False)

			realm = ""
			algorithm = ""
			qop = ""
			nonce = ""
			nc = ""
			cnonce = ""
			a1_text = ""
			a2_text = ""
			digest_response = ""

			' Headers and body are split alike, so every line of the reply is checked for a
			' challenge.
			header_array = Split(res_text, vbCrLf)

			' The loop does not stop at the first challenge. A later matching line overwrites
			' auth_str, and one naming neither Digest nor Basic sets it back to "".
			For Each header_line In header_array
				' InStr returns a position, so the Or of the two integers is non-zero, and thus
				' True, when either word is present.
				If InStr(header_line.ToString(), "Authorization") Or InStr(header_line.ToString(), "Authenticate") Then
					If InStr(header_line.ToString(), "Digest") <> 0 Then
						' The pattern expects realm, algorithm, qop and nonce, each quoted, in
						' that order on one line. If it does not match, these keep their earlier
						' values (empty on the first pass), and a Digest string is still assembled
						' from them.
						RegAuth = New Regex(".*realm=""(?<1>[^""]*)"".*algorithm=""(?<2>[^""]*)"".*qop=""(?<3>[^""]*)"".*nonce=""(?<4>[^""]*)""", _
							RegexOptions.Compiled)
						M = RegAuth.Match(header_line)
						If M.Success Then
							realm = M.Groups("1").Value
							algorithm = M.Groups("2").Value
							qop = M.Groups("3").Value
							nonce = M.Groups("4").Value
							' nc_count lives outside this method, so each Digest challenge handled
							' gets the next count. It is zero-padded to eight digits: nc_count 12
							' gives "0000000012", whose right eight characters are "00000012".
							nc_count += 1
							nc = Strings.Right("00000000" + nc_count.ToString(), 8)
							cnonce = MD5_Hash(nc)
						End If

						' The response is MD5_Hash of HA1:nonce:nc:cnonce:qop:HA2. HA1 hashes
						' user:realm:password and HA2 hashes method:path.
						a1_text = RD_UserName + ":" + realm + ":" + RD_Password
						a2_text = Method + ":" + path
						digest_response = MD5_Hash(a1_text) + ":" + nonce + ":" + nc + ":" + cnonce + ":" + qop + ":" + MD5_Hash(a2_text)
						digest_response = MD5_Hash(digest_response)

						auth_str = "Digest username=""" + RD_UserName + """, realm=""" + realm + """, qop=""" + qop + _
							""", algorithm=""" + algorithm + """, uri=""" + path + """, nonce=""" + nonce + _
							""" , nc=""" + nc + """, cnonce=""" + cnonce + """, response=""" + digest_response + """" + vbCrLf
					ElseIf InStr(header_line.ToString(), "Basic") <> 0 Then
						' Basic takes user:password passed through base64cnv.
						auth_str = "Basic " + base64cnv(RD_UserName + ":" + RD_Password) + vbCrLf
					Else
						auth_str = ""
					End If
				End If
			Next
		Catch ex As Exception
			MessageBox.Show(ex.Message, "例外エラー発生(rd_connect)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
			Call Write_Error("rd_connect", ex.Message)
		Finally
			' sock is a form field. It is closed here as well, so an exception after Connect still
			' ends with the socket closed.
			If sock IsNot Nothing Then sock.Close()
		End Try

		rd_connect = auth_str
	End Function

#Region "RD-UMCの予約番号とプログラムタイトル取得"
	''' <summary>
	''' Finds the reservation page for the current title and returns the value that identifies it.
	''' The first page comes from RootPath plus Filename, and a link on it gives pgno. The second
	''' page is then parsed according to cls_Config.RD_Model. pgno stays set for later requests such
	''' as those in get_rd_rsvinfo2.
	''' </summary>
	Private Function get_rdinfo(ByVal Filename As String, ByVal Method As String, ByVal Referer As String) _
	As String

		Dim Web As String = ""
		Dim Res_html As String = ""
		Dim RepTitle As String = ""
		Dim Res_Array As Array
		Dim Res_Temp As String
		Dim tmp_line As String
        Dim tmp_item_lis() As String
        Dim tmp_item As String
        Dim tmp_line_res As String = ""

		Try
			Call WriteText(SERVER, "\RESERVE_RD_CHANGE_LOG.txt", True, False)

			' When Net_Check fails, only a message is shown and the result stays "".
			If Net_Check("http://" + SERVER, 60000) = True Then
				' Auth depends on the path, so it is fetched for this URL and fetched again before
				' the second request.
				Auth = rd_connect(RootPath + Filename, "GET")
				' Only a placeholder is logged, so the header value itself is not written to the
				' log file.
				Call WriteText(If(Auth <> "", "Authorization: (hidden)", ""), "\RESERVE_RD_CHANGE_LOG.txt", True, False)
                webreq = CType(WebRequest.Create("http://" + SERVER + RootPath + Filename), System.Net.HttpWebRequest)
                webreq.Method = "GET"
                webreq.ProtocolVersion = HttpVersion.Version10
                webreq.ContentType = ContentType
                webreq.KeepAlive = True
                webreq.Timeout = 300000
                webreq.Headers.Add(HttpRequestHeader.Pragma, "no-cache")
                webreq.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows XP)"
                webreq.Referer = "http://" + SERVER + "/"
                If Auth <> "" Then
                    webreq.Headers.Add(HttpRequestHeader.Authorization, Auth)
                End If


				Using resp As HttpWebResponse = CType(webreq.GetResponse(), HttpWebResponse)
					Using st As Stream = resp.GetResponseStream()
						Using sr As StreamReader = New StreamReader(st, Me.enc_jis)
							Web = sr.ReadToEnd()
						End Using
					End Using
				End Using
                Call WriteText(Web, "\RESERVE_RD_CHANGE_LOG.txt", True, False)

                Res_Array = Split(Web, vbCrLf)
				Dim item() As Object = New Object(5) {}
				Dim pg_found As Boolean = False

				' The link searched for depends on which first page was loaded: FileName1 leads to
				' FileName2, and anything else leads to FileName3.
				If Filename = Me.FileName1 Then
					Filename = Me.FileName2
				Else
					Filename = Me.FileName3
				End If

                ' The scan stops at the first line containing that name, or at "</body>",
                ' whichever comes first.
                For Each Res_Temp In Res_Array
                    If InStr(Res_Temp, Filename) > 0 Then
                        ' pgno is the third "/"-separated piece of that line; for example
                        ' "a/b/c/d" gives "c".
                        item = Split(Res_Temp, "/")
                        pgno = item(2)
                        pg_found = True

                        Exit For
                    ElseIf InStr(Res_Temp, "</body>") > 0 Then
                        Exit For
                    End If
                Next
                Web = ""
                ' Returning here also skips the log write after the If.
                If Not pg_found Then Return ""
                Auth = rd_connect(RootPath + "/" + pgno + Filename, "GET")
                Me.webreq = CType(WebRequest.Create("http://" + SERVER + RootPath + "/" + pgno + Filename), System.Net.HttpWebRequest)

                With webreq
                    .Method = "GET"
                    ' Redirects are not followed, so a redirect response is read as it is.
                    .AllowAutoRedirect = False
                    .KeepAlive = True
                    .UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows XP)"
                    .Referer = "http://" + SERVER + "/"
                    If Auth <> "" Then .Headers.Add(HttpRequestHeader.Authorization, Auth)
                End With

                Using resp As HttpWebResponse = CType(webreq.GetResponse, HttpWebResponse)
                    Using stream_reader As Stream = resp.GetResponseStream()
                        Using sr As StreamReader = New StreamReader(stream_reader, Me.enc_jis)
                            Res_html = sr.ReadToEnd()
                        End Using
                    End Using
                End Using

                ' This test looks at the body text only. A 401 status instead throws and reaches
                ' the WebException handler below.
                If InStr(Res_html, "Unauthorized") > 0 Then
                    MessageBox.Show("認証に失敗しました。IDとパスをご確認ください", "認証エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                End If

                tmp_line = ""
                tmp_item = ""
                tmp_line_res = ""
                Res_Array = Split(Res_html, vbCrLf)

                ' Model 0 returns the number after "b_proginfo.htm?". Model 1 returns the item 1
                ' value, "&", and the entry index plus one. Any other model leaves the result "".
                Select Case cls_Config.RD_Model
                    Case 0

                        For Each tmp_line In Res_Array
                            If tmp_line <> "" Then
                                ' <br> and <BR> are removed before comparing, so a title split by
                                ' those tags still matches.
                                If InStr(tmp_line.Replace("<br>", "").Replace("<BR>", ""), Reserve_Title) > 0 Then

                                    Dim RegPrmFreq As Regex = New Regex(".*b_proginfo.htm\?(?<count>[0-9]+).*", _
                                        RegexOptions.Singleline Or RegexOptions.IgnoreCase)

                                    Dim M As Match = RegPrmFreq.Match(tmp_line)

                                    ' Only a line that also carries the link ends the search; a
                                    ' title line without one lets the scan go on. For example,
                                    ' "...b_proginfo.htm?37..." gives "37", but if that line also
                                    ' contains "新規予約" the result is "".
                                    If M.Success Then
                                        tmp_line_res = M.Groups("count").Value

                                        If InStr(tmp_line, "新規予約") > 0 Then
                                            tmp_line_res = ""
                                            Exit For
                                        Else
                                            Exit For
                                        End If
                                    End If
                                End If
                            End If
                        Next

                    Case 1

                        Dim Chk_RsvCnt As String = ""
                        For Each tmp_line In Res_Array
                            ' An RsvCnt of "0" makes the result "" and ends the scan.
                            If InStr(tmp_line, "RsvCnt") > 0 Then
                                Dim RegPrmFreq As Regex = New Regex(".*RsvCnt\s*=\s*(?<count>[0-9]+);.*", _
                                    RegexOptions.Singleline Or RegexOptions.IgnoreCase)

                                Dim M As Match = RegPrmFreq.Match(tmp_line)

                                If M.Success Then
                                    Chk_RsvCnt = M.Groups("count").Value
                                End If

                                If Chk_RsvCnt = "0" Then
                                    tmp_line_res = ""
                                    Exit For
                                End If
                            End If

                            ' Lines holding entries like c3[4]="..." are split on the closing
                            ' quote and semicolon into single entries, after the listed entities
                            ' are turned into full-width spaces.
                            If InStr(tmp_line, "]=""") > 0 And InStr(tmp_line, ";") > 0 Then
                                tmp_item_lis = Split(tmp_line.Replace("&nbsp;", "　").Replace("&amp;", "　").Replace("&lt;", "　").Replace("&gt;", "　").Replace("&quot;", "　"), """;")
                                ' This is reset on each line, so an item 1 value pairs only with
                                ' an item 3 title that follows it on the same line.
                                Dim Chk_OnAirDate As String = ""
                                For Each tmp_item In tmp_item_lis

                                    Dim RegPrmFreq As Regex = New Regex("c(?<item>[0-9]*)\[(?<id>[0-9]*)\]=""(?<value>.*)", _
                                        RegexOptions.Singleline Or RegexOptions.IgnoreCase)

                                    Dim M As Match = RegPrmFreq.Match(tmp_item)

                                    If M.Success Then
                                        If M.Groups("item").Value = "1" Then
                                            Chk_OnAirDate = M.Groups("value").Value
                                        End If
                                        If M.Groups("item").Value = "3" Then
                                            Dim Chk_Title As String = M.Groups("value").Value
                                            ' The title is normalised here so it can be compared
                                            ' with Reserve_Title exactly.
                                            Chk_Title = Chk_Title.Replace("&gt;", "＞")
                                            Chk_Title = Chk_Title.Replace("&lt;", "＜")
                                            Chk_Title = Chk_Title.Replace("&nbsp;", "")
                                            Chk_Title = Chk_Title.Replace("&amp;", "＆")
                                            Chk_Title = Chk_Title.Replace("&quot;", "’")
                                            Chk_Title = Chk_Title.Replace(",", "，")
                                            Chk_Title = Chk_Title.Replace("</br>", "")
                                            Chk_Title = Chk_Title.Replace("</BR>", "")
                                            Chk_Title = Chk_Title.Replace("<br>", "")
                                            Chk_Title = Chk_Title.Replace("<BR>", "")
                                            If Chk_Title = Reserve_Title Then
                                                If IsNumeric(M.Groups("id").Value) Then
                                                    ' + binds tighter than &, so the id is incremented
                                                    ' before joining: item 1 value "X" and id "4" give
                                                    ' "X&5". There is no Exit For, so the last matching
                                                    ' title in the page wins.
                                                    tmp_line_res = Chk_OnAirDate & "&" & CInt(M.Groups("id").Value) + 1
                                                End If
                                            End If
                                        End If
                                    End If

                                Next

                            End If
                        Next
                    Case Else
                End Select


            Else
                MessageBox.Show("RDに到達できませんでした。ネットワーク、設定など確認してください", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If

			Call WriteText(RepTitle, "\RESERVE_RD_CHANGE_LOG.txt", True, False)
		Catch ex As WebException When TypeOf ex.Response Is HttpWebResponse AndAlso CType(ex.Response, HttpWebResponse).StatusCode = HttpStatusCode.Unauthorized
			MessageBox.Show("認証に失敗しました。IDとパスをご確認ください", "認証エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
			Call Write_Error("get_rdinfo", ex.Message)
		Catch ex As Exception
			MessageBox.Show(ex.Message, "例外エラー発生(get_rdinfo)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
			Call Write_Error("get_rdinfo", ex.Message)
		End Try

		' After a caught exception, tmp_line_res holds "" unless parsing had already set it.
		get_rdinfo = tmp_line_res
	End Function

#End Region


End Class
