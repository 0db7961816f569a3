' This partial form class reads listing lines from a StreamReader into combo boxes and ArrayLists.
' It maps a stored channel name back onto the broadcast-type and channel combos, and it rebuilds
' the channel combo when the broadcast type changes. It also pulls regex groups into a string or a
' Hashtable, encodes and hashes strings, and saves the settings object as XML. The readers consume
' lines until one is exactly ");" or until 251 lines have been read, and they strip double quotes
' and commas from each line. The per-broadcast ary_*_ch_text and ary_*_ch_value lists are filled
' by those readers. They are shared by Make_Channel2 and cmb_Broadcast_SelectedIndexChanged, so
' they have to be loaded before either of those runs.
Option Explicit On 
Imports System.Text.RegularExpressions
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Text
Imports System.Security.Cryptography

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

#Region " フィールド変数 "
    '設定ファイル用クラス

    'Default_RD_Change.htmから得られるデータ

#End Region

#Region " メソッド "
    ''' <summary>
    ''' 文字列からXXXX=ZZZZ;のZZZZを取得するメソッド
    ''' </summary>
    ''' <param name="str">対象文字列</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CutValue(ByVal str As String) As String
        ' Takes the text between the first "=" and the first ";" after it, drops double quotes and
        ' trims. For example, x="12"; has "=" at 2 and ";" at 7, so Mid(str, 3, 4) gives "12" with
        ' its quotes, and the result is 12. With a=1;b=2; only "1" comes back. If either sign is
        ' missing, or ";" comes first, the result stays "".
        Dim strwork As String = ""
        Try
            If InStr(str, "=") > 0 And InStr(str, ";") > 0 Then
                If InStr(str, ";") > InStr(str, "=") Then
                    strwork = Mid(str, InStr(str, "=") + 1, InStr(str, ";") - InStr(str, "=") - 1).Replace("""", "").Trim
                End If
            End If
        Catch ex As Exception
            '異常時は何もしない
        End Try
        Return strwork
    End Function

    REM 文字列の初期設定関数
    Private Sub Make_Channel2()

        Dim ii As Integer = 0
        Dim jj As Integer = 0
        Dim tmp_value As String = ""

        Try

            REM hashtableからの値を取得
            tmp_value = CType(Channel_Data(Current_Channel), String)

            ' A key missing from Channel_Data yields Nothing, and VB string comparison treats
            ' Nothing as equal to "". In that case the raw Current_Channel text is used as the
            ' name to search for.
            If tmp_value = "" Then
                tmp_value = Current_Channel
            End If

            REM 地上アナログ
            For ii = 0 To ary_uva_ch_text.Count - 1
                ' Half-width spaces are removed on both sides, so "NHK 総合" matches "NHK総合". Lists
                ' are searched in a fixed order, and the first list containing the name wins. The
                ' position ii only matches the combo item if no blank entry comes before it,
                ' because Make_ComboArray drops blanks after the first item.
                If CType(ary_uva_ch_text(ii), Object).Replace(" ", "") = tmp_value.Replace(" ", "") Then
                    ' Refills the channel combo from the matched list, which resets it to index 0.
                    ' The next line then moves it to the found position.
                    Make_ComboArray(cmb_Channel_list, ary_uva_ch_text)
                    cmb_Channel_list.SelectedIndex = ii
                    ' Changing cmb_Broadcast fires its SelectedIndexChanged handler. That handler
                    ' reads cmb_Channel_list.SelectedIndex before it rebuilds the combo. Because
                    ' the channel index is set first, the handler restores position ii.
                    For jj = 0 To cmb_Broadcast.Items.Count - 1
                        If cmb_Broadcast.Items.Item(jj) = "地上アナログ" Then
                            cmb_Broadcast.SelectedIndex = jj
                            GoTo Plate_Finish
                        End If
                    Next
                    ' If the broadcast combo has no item with this label, the channel selection is
                    ' kept and the broadcast combo is left as it was.
                    GoTo Plate_Finish
                End If
            Next

            REM 地上デジタル
            For ii = 0 To ary_uvd_ch_text.Count - 1
                ' Same match-and-select step as above, for the terrestrial digital list.
                If CType(ary_uvd_ch_text(ii), Object).Replace(" ", "") = tmp_value.Replace(" ", "") Then
                    Make_ComboArray(cmb_Channel_list, ary_uvd_ch_text)
                    cmb_Channel_list.SelectedIndex = ii
                    For jj = 0 To cmb_Broadcast.Items.Count - 1
                        If cmb_Broadcast.Items.Item(jj) = "地上デジタル" Then
                            cmb_Broadcast.SelectedIndex = jj
                            GoTo Plate_Finish
                        End If
                    Next
                    GoTo Plate_Finish
                End If
            Next

            REM BSアナログ
            For ii = 0 To ary_bsa_ch_text.Count - 1
                ' Same step for the BS analog list.
                If CType(ary_bsa_ch_text(ii), Object).Replace(" ", "") = tmp_value.Replace(" ", "") Then
                    Make_ComboArray(cmb_Channel_list, ary_bsa_ch_text)
                    cmb_Channel_list.SelectedIndex = ii
                    For jj = 0 To cmb_Broadcast.Items.Count - 1
                        If cmb_Broadcast.Items.Item(jj) = "BSアナログ" Then
                            cmb_Broadcast.SelectedIndex = jj
                            GoTo Plate_Finish
                        End If
                    Next
                    GoTo Plate_Finish
                End If
            Next

            REM BSデジタル
            For ii = 0 To ary_bsd_ch_text.Count - 1
                ' Same step for the BS digital list.
                If CType(ary_bsd_ch_text(ii), Object).Replace(" ", "") = tmp_value.Replace(" ", "") Then
                    Make_ComboArray(cmb_Channel_list, ary_bsd_ch_text)
                    cmb_Channel_list.SelectedIndex = ii
                    For jj = 0 To cmb_Broadcast.Items.Count - 1
                        If cmb_Broadcast.Items.Item(jj) = "BSデジタル" Then
                            cmb_Broadcast.SelectedIndex = jj
                            GoTo Plate_Finish
                        End If
                    Next
                    GoTo Plate_Finish
                End If
            Next

            REM 110度CS
            For ii = 0 To ary_csd_ch_text.Count - 1
                ' Same step for the 110度CS list.
                If CType(ary_csd_ch_text(ii), Object).Replace(" ", "") = tmp_value.Replace(" ", "") Then
                    Make_ComboArray(cmb_Channel_list, ary_csd_ch_text)
                    cmb_Channel_list.SelectedIndex = ii
                    For jj = 0 To cmb_Broadcast.Items.Count - 1
                        If cmb_Broadcast.Items.Item(jj) = "110度CS" Then
                            cmb_Broadcast.SelectedIndex = jj
                            GoTo Plate_Finish
                        End If
                    Next
                    GoTo Plate_Finish
                End If
            Next

            REM ライン入力Ａ
            For ii = 0 To ary_l1_ch_text.Count - 1
                ' The line-input lists are matched against the full-width-letter labels Ａ/Ｂ/Ｃ
                ' here. The broadcast handler also accepts the full-width-digit labels.
                If CType(ary_l1_ch_text(ii), Object).Replace(" ", "") = tmp_value.Replace(" ", "") Then
                    Make_ComboArray(cmb_Channel_list, ary_l1_ch_text)
                    cmb_Channel_list.SelectedIndex = ii
                    For jj = 0 To cmb_Broadcast.Items.Count - 1
                        If cmb_Broadcast.Items.Item(jj) = "ライン入力Ａ" Then
                            cmb_Broadcast.SelectedIndex = jj
                            GoTo Plate_Finish
                        End If
                    Next
                    GoTo Plate_Finish
                End If
            Next

            REM ライン入力Ｂ
            For ii = 0 To ary_l2_ch_text.Count - 1
                If CType(ary_l2_ch_text(ii), Object).Replace(" ", "") = tmp_value.Replace(" ", "") Then
                    Make_ComboArray(cmb_Channel_list, ary_l2_ch_text)
                    cmb_Channel_list.SelectedIndex = ii
                    For jj = 0 To cmb_Broadcast.Items.Count - 1
                        If cmb_Broadcast.Items.Item(jj) = "ライン入力Ｂ" Then
                            cmb_Broadcast.SelectedIndex = jj
                            GoTo Plate_Finish
                        End If
                    Next
                    GoTo Plate_Finish
                End If
            Next

            REM ライン入力Ｃ
            For ii = 0 To ary_l3_ch_text.Count - 1
                If CType(ary_l3_ch_text(ii), Object).Replace(" ", "") = tmp_value.Replace(" ", "") Then
                    Make_ComboArray(cmb_Channel_list, ary_l3_ch_text)
                    cmb_Channel_list.SelectedIndex = ii
                    For jj = 0 To cmb_Broadcast.Items.Count - 1
                        If cmb_Broadcast.Items.Item(jj) = "ライン入力Ｃ" Then
                            cmb_Broadcast.SelectedIndex = jj
                            GoTo Plate_Finish
                        End If
                    Next
                    GoTo Plate_Finish
                End If
            Next

            REM 該当なしの場合は地上アナログ
            Make_ComboArray(cmb_Channel_list, ary_uva_ch_text)
            ' Reached only when no list contains the name. The terrestrial analog list is shown
            ' with its first item, and cmb_Broadcast is not touched.
            cmb_Channel_list.SelectedIndex = 0

' Any exception along the way is swallowed, leaving the combos in whatever state they reached.
Plate_Finish:

        Catch ex As Exception
            '異常時は何もしない
        End Try

    End Sub

    ''' <summary>
    ''' コンボボックスへの設定関数 ダブルクォーテーション、カンマは削除する
    ''' </summary>
    ''' <param name="ComboBox">コンボボックス</param>
    ''' <param name="sr">読み込んだデータ</param>
    ''' <remarks></remarks>
    Private Sub Make_Combo(ByRef ComboBox As ComboBox, ByRef sr As System.IO.StreamReader)
        Dim Str_Read As String = ""
        Try
            ' Reads at most 251 lines (0 to 250). Items are appended without clearing the combo.
            ' If the stream ends first, ReadLine returns Nothing and the Replace call throws. That
            ' exception is caught, and the selection reset below is skipped.
            For ii = 0 To 250
                Str_Read = sr.ReadLine
                ' The terminator must be exactly ");" with no surrounding spaces. Otherwise it is
                ' treated as data.
                If Str_Read = ");" Then
                    Exit For
                Else
                    ' The first line read (ii = 0) is always added, even when it is blank or "-1".
                    ' Later lines that reduce to "" or "-1" after stripping are skipped. For
                    ' example, "NHK", becomes NHK.
                    If ii > 0 And (Str_Read.Replace("""", "").Replace(",", "").Trim = "" Or _
                                   Str_Read.Replace("""", "").Replace(",", "").Trim = "-1") Then
                        '何もしない
                    Else
                        ComboBox.Items.Add(Str_Read.Replace("""", "").Replace(",", "").Trim)
                    End If
                End If
            Next
            ' If nothing was added, for example when the first line is ");", this throws on the
            ' empty combo and is swallowed.
            ComboBox.SelectedIndex = 0
        Catch ex As Exception
            '何もしない
        End Try
    End Sub

    ''' <summary>
    ''' コンボボックスへの設定関数 ダブルクォーテーション、カンマは削除する
    ''' </summary>
    ''' <param name="ComboBox">コンボボックス</param>
    ''' <param name="sr">読み込んだデータ</param>
    ''' <remarks></remarks>
    Private Sub Make_Combo_Week(ByRef ComboBox As ComboBox, ByRef sr As System.IO.StreamReader)
        Dim Str_Read As String = ""

        Try
            ' Uses the same 251-line limit, ");" terminator and blank or "-1" filtering as
            ' Make_Combo.
            For ii = 0 To 250
                Str_Read = sr.ReadLine
                If Str_Read = ");" Then
                    Exit For
                Else
                    If ii > 0 And (Str_Read.Replace("""", "").Replace(",", "").Trim = "" Or _
                                   Str_Read.Replace("""", "").Replace(",", "").Trim = "-1") Then
                        '何もしない
                    Else
                        ' Lines containing "毎" go into the combo. All other lines are appended to
                        ' ary_Date_text, which is never cleared here, so repeated calls accumulate
                        ' entries.
                        If InStr(Str_Read, "毎") > 0 Then
                            ComboBox.Items.Add(Str_Read.Replace("""", "").Replace(",", "").Trim)
                        Else
                            ary_Date_text.Add(Str_Read.Replace("""", "").Replace(",", "").Trim)
                        End If
                    End If
                End If
            Next
            ' Throws, and the exception is swallowed, when no "毎" line was found and the combo is
            ' still empty.
            ComboBox.SelectedIndex = 0
        Catch ex As Exception
            '何もしない
        End Try
    End Sub

    ''' <summary>
    ''' コンボボックスへARRAYLISTの内容を設定するメソッド
    ''' </summary>
    ''' <param name="ComboBox">コンボボックス</param>
    ''' <param name="ary">セットするARRAYLIST</param>
    ''' <remarks></remarks>
    Private Sub Make_ComboArray(ByRef ComboBox As ComboBox, ByRef ary As ArrayList)
        Dim ii As Integer = 0
        Dim Str_Read As String = ""
        ' Clearing happens before the Try, so the combo is always emptied, even if filling it
        ' later fails.
        ComboBox.Items.Clear()
        Try
            For ii = 0 To ary.Count - 1
                ' The first entry is always added. Later entries equal to "" are skipped, and
                ' Nothing entries also compare equal to "". So combo positions drift from list
                ' positions after any blank entry.
                If ii > 0 And ary(ii) = "" Then
                    '何もしない
                Else
                    ComboBox.Items.Add(ary(ii))
                End If
            Next
            ' An empty list leaves the combo empty. The resulting index exception is swallowed.
            ComboBox.SelectedIndex = 0
        Catch ex As Exception
            '何もしない
        End Try
    End Sub

    ''' <summary>
    ''' 読み込んだValueをArrayListに設定するメソッド
    ''' </summary>
    ''' <param name="ComboBox"></param>
    ''' <param name="sr"></param>
    ''' <param name="ary"></param>
    ''' <remarks></remarks>
    Private Sub Make_ComboValue(ByVal ComboBox As ComboBox, _
                                     ByRef sr As System.IO.StreamReader, _
                                     ByRef ary As ArrayList)

        Dim ii As Integer = 0
        Dim Str_Read As String = ""
        Dim Int_cnt As Integer = 0
        ' The target list is cleared first, so each call replaces its contents.
        ary.Clear()

        Try
            For ii = 0 To 250
                Str_Read = sr.ReadLine
                If Str_Read = ");" Then
                    Exit For
                Else
                    ' Unlike Make_Combo, blanks and "-1" are kept. Each list position therefore
                    ' corresponds one-to-one to a source line, which lets a value list line up
                    ' with its text list.
                    ary.Add(Str_Read.Replace("""", "").Replace(",", "").Trim)
                End If
            Next
        Catch ex As Exception
            '何もしない
        End Try
    End Sub

    ''' <summary>
    ''' ARRAYLISTの設定関数
    ''' </summary>
    ''' <param name="sr">読み込んだデータ</param>
    ''' <param name="ary">取得するARRAYLIST</param>
    ''' <remarks></remarks>
    Private Sub Make_ArrayList(ByRef sr As System.IO.StreamReader, ByRef ary As ArrayList)
        Dim ii As Integer = 0
        Dim Str_Read As String = ""
        Dim Int_cnt As Integer = 0
        ' Clears the target and then stores every stripped line up to ");" or 251 lines, keeping
        ' blanks.
        ary.Clear()
        Try
            For ii = 0 To 250
                Str_Read = sr.ReadLine
                If Str_Read = ");" Then
                    Exit For
                Else
                    ary.Add(Str_Read.Replace("""", "").Replace(",", "").Trim)
                End If
            Next
        Catch ex As Exception
            '何もしない
        End Try
    End Sub

    ''' <summary>
    ''' 正規表現取得関数
    ''' </summary>
    ''' <param name="strTag">読み込んだ文字列</param>
    ''' <param name="strPattern">正規表現パターン</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Extension(ByVal strTag As String, ByVal strPattern As String) As String
        Dim strReturn As String = ""
        Try
            Dim r As Regex
            Dim m As Match
            Dim gc As GroupCollection
            ' The pattern is built and compiled again on every call. An invalid pattern throws
            ' here and is logged below.
            r = New Regex(strPattern, RegexOptions.IgnoreCase Or RegexOptions.Compiled)
            m = r.Match(strTag)

            ' Each match overwrites strReturn, so the result is group 1 of the last match. For
            ' example, pattern id=(\d+) on "id=1 id=2" returns 2. With no match, or no group 1,
            ' the result is "".
            While m.Success
                gc = m.Groups
                strReturn = gc.Item(1).Value
                m = m.NextMatch

            End While
        Catch ex As Exception
            ' Logs the failure under the method name, and "" is still returned.
            Call Write_Error("Extension", ex.Message)
        End Try

        Return strReturn

    End Function

    ''' <summary>
    ''' 録画データ用正規表現取得関数
    ''' </summary>
    ''' <param name="strTag">読み込んだ文字列</param>
    ''' <param name="strPattern">正規表現パターン</param>
    ''' <param name="hash_Data">取得したデータを設定するハッシュテーブル</param>
    ''' <remarks></remarks>
    Private Sub Extension_RD(ByVal strTag As String, ByVal strPattern As String, ByRef hash_Data As Hashtable)
        Try
            Dim m As Match
            Dim r As Regex

            ' The pattern is expected to use named groups such as ID, TITLE and CHANNEL. A name
            ' that the pattern does not define yields an empty value, so that key is skipped.
            r = New Regex(strPattern, RegexOptions.IgnoreCase Or RegexOptions.Compiled)
            m = r.Match(strTag)

            While m.Success
                ' A key is written only when its group captured something. hash_Data is not
                ' cleared, so earlier values survive unless a later match supplies a non-empty
                ' capture, which then overwrites them.
                If Not m.Groups.Item("ID").Value = "" Then
                    hash_Data.Item("ID") = m.Groups.Item("ID").Value
                End If
                If Not m.Groups.Item("RUN_FLAG").Value = "" Then
                    hash_Data.Item("RUN_FLAG") = m.Groups.Item("RUN_FLAG").Value
                End If
                If Not m.Groups.Item("TITLE").Value = "" Then
                    hash_Data.Item("TITLE") = m.Groups.Item("TITLE").Value
                End If
                If Not m.Groups.Item("TUNER").Value = "" Then
                    hash_Data.Item("TUNER") = m.Groups.Item("TUNER").Value
                End If
                If Not m.Groups.Item("CHANNEL").Value = "" Then
                    hash_Data.Item("CHANNEL") = m.Groups.Item("CHANNEL").Value
                End If
                If Not m.Groups.Item("DATE").Value = "" Then
                    hash_Data.Item("DATE") = m.Groups.Item("DATE").Value
                End If
                If Not m.Groups.Item("START_TIME").Value = "" Then
                    hash_Data.Item("START_TIME") = m.Groups.Item("START_TIME").Value
                End If
                If Not m.Groups.Item("END_TIME").Value = "" Then
                    hash_Data.Item("END_TIME") = m.Groups.Item("END_TIME").Value
                End If
                If Not m.Groups.Item("PRIORITY").Value = "" Then
                    hash_Data.Item("PRIORITY") = m.Groups.Item("PRIORITY").Value
                End If
                If Not m.Groups.Item("ENCHO_FLAG").Value = "" Then
                    hash_Data.Item("ENCHO_FLAG") = m.Groups.Item("ENCHO_FLAG").Value
                End If

                ' Moves on to the next match, so the last non-empty capture for each key is the
                ' one that remains.
                m = m.NextMatch

            End While
        Catch ex As Exception
            Call Write_Error("Extension_RD", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' 引数のstr文字列をBase64にコード変換し値を返すメソッド
    ''' </summary>
    ''' <param name="str">変換対象文字列</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function base64cnv(ByVal str As String) As String
        Dim bytArr As Byte()
        ' The string is first encoded as Shift_JIS bytes, so the Base64 text reflects that byte
        ' form. For example, "A" is one byte, 0x41, which encodes as "QQ==".
        bytArr = System.Text.Encoding.GetEncoding("shift_jis").GetBytes(str)
        Return System.Convert.ToBase64String(bytArr)
    End Function

    ''' <summary>
    ''' 指定された文字列をMD5でハッシュ化するメソッド
    ''' </summary>
    ''' <param name="instr">ハッシュ化対象文字列</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MD5_Hash(ByVal instr As String) As String

        Dim mcsp As New MD5CryptoServiceProvider()
        ' The input is converted with ASCII encoding, so every non-ASCII character becomes '?'
        ' before hashing. Two different Japanese strings of the same length can therefore hash
        ' alike.
        Dim bytes As Byte() = mcsp.ComputeHash(System.Text.Encoding.ASCII.GetBytes(instr))
        Dim sb As New StringBuilder()
        For Each b As Byte In bytes
            ' Each of the 16 digest bytes becomes two lowercase hex digits, for example 0x0A
            ' becomes "0a", giving a 32-character result.
            sb.Append(b.ToString("x2"))
        Next b
        Return sb.ToString()

    End Function

#End Region

#Region " イベント "

    Private Sub btn_Config_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Config.Click
        Dim F As FormConfig = New FormConfig
        ' The path is the assembly directory plus the executable name with ".config" in place of
        ' its extension. For example, App.exe gives <dir>\App.config. The same path is stored in
        ' both FileName and ConfigFileName.
        FileName = GetAssmblyDirecrtory() & "\" & System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".config"
        ConfigFileName = FileName
        Dim Result As Boolean = False
        Try

            Check_Config(Result)

            ' The save happens only when the dialog returns OK. Cancel leaves the file untouched.
            If F.ShowDialog = System.Windows.Forms.DialogResult.OK Then

                Try
                    ' The existing file is deleted before a new one is created. If serialization
                    ' then fails, the error message is shown and the old file is already gone.
                    If System.IO.File.Exists(FileName) Then
                        System.IO.File.Delete(FileName)
                    End If

                    'シリアライズするためのオブジェクトを作成する
                    Dim Serializer As New System.Xml.Serialization.XmlSerializer(GetType(ClassConfig))
                    ' The object written is the shared ClassMain.cls_Config. Whatever the dialog
                    ' changed must therefore already be in that object.
                    Using Fs As New System.IO.FileStream(FileName, System.IO.FileMode.Create)
                        'シリアライズする
                        Serializer.Serialize(Fs, ClassMain.cls_Config)
                    End Using
                    MessageBox.Show("正常に保存されました", "保存完了", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Catch exSave As Exception
                    MessageBox.Show("設定の保存に失敗しました" & vbCrLf & exSave.Message, "保存失敗", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End Try
            End If

            ' Disposal is reached only if nothing above threw an exception outside the inner save
            ' block.
            F.Dispose()

        Catch ex As Exception
            '異常時は何もしない
        End Try
    End Sub

#Region " ボタン "
    ''' <summary>
    ''' 放送局コンボボックス内容変更イベントメソッド
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmb_Broadcast_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Broadcast.SelectedIndexChanged
        Dim Index_Channel_List As Integer = 0
        Dim ii As Integer = 0
        Dim jj As Integer = 0

        Try
            If Not cmb_Broadcast Is Nothing Then
                If cmb_Broadcast.Items.Count > 0 Then
                    Index_Channel_List = 0
                    cmb_Channel_list.Enabled = True
                    ' The current channel position is captured before the combo is rebuilt, so
                    ' switching broadcast type reselects the same position. For example, if index
                    ' 5 was selected and the new list has 3 items, the later assignment throws and
                    ' the combo stays at 0.
                    Index_Channel_List = cmb_Channel_list.SelectedIndex

                    ' Starts as a new empty list, then is pointed at the matching value list. The
                    ' same ArrayList object is shared, not copied, so "指定なし" or an unknown label
                    ' leaves it empty.
                    ary_Channel_list = New ArrayList

                    Select Case cmb_Broadcast.Text

                        ' Empties and disables the channel combo. The index assignment below then
                        ' throws on the empty combo, which is swallowed.
                        Case "指定なし"
                            cmb_Channel_list.Items.Clear()
                            cmb_Channel_list.Enabled = False
                        Case "地上アナログ"
                            Call Make_ComboArray(cmb_Channel_list, ary_uva_ch_text)
                            ' The value list is assumed to run parallel to the text list, so a
                            ' channel position maps to its value.
                            ary_Channel_list = ary_uva_ch_value

                            'VRateの変更
                            Select Case cmb_Vrate.Text
                                ' For analog broadcast types, a "[TS]" video rate is switched to
                                ' the "[VR]" item when one exists. Digital types leave the rate
                                ' unchanged.
                                Case "[TS]"
                                    If Not cmb_Vrate Is Nothing Then
                                        If cmb_Vrate.Items.Count > 0 Then
                                            For ii = 0 To cmb_Vrate.Items.Count - 1
                                                If cmb_Vrate.Items.Item(ii).ToString = "[VR]" Then
                                                    cmb_Vrate.SelectedIndex = ii
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    End If
                            End Select

                        Case "地上デジタル"
                            Call Make_ComboArray(cmb_Channel_list, ary_uvd_ch_text)
                            ary_Channel_list = ary_uvd_ch_value
                        Case "BSアナログ"
                            Call Make_ComboArray(cmb_Channel_list, ary_bsa_ch_text)
                            ary_Channel_list = ary_bsa_ch_value
                            'VRateの変更
                            Select Case cmb_Vrate.Text
                                ' Same "[TS]" to "[VR]" switch as for terrestrial analog.
                                Case "[TS]"
                                    If Not cmb_Vrate Is Nothing Then
                                        If cmb_Vrate.Items.Count > 0 Then
                                            For jj = 0 To cmb_Vrate.Items.Count - 1
                                                If cmb_Vrate.Items.Item(jj).ToString = "[VR]" Then
                                                    cmb_Vrate.SelectedIndex = jj
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    End If
                            End Select


                        Case "BSデジタル"
                            Call Make_ComboArray(cmb_Channel_list, ary_bsd_ch_text)
                            ary_Channel_list = ary_bsd_ch_value
                        Case "110度CS"
                            Call Make_ComboArray(cmb_Channel_list, ary_csd_ch_text)
                            ary_Channel_list = ary_csd_ch_value
                        ' Both the full-width letter and the full-width digit labels select the
                        ' same line-input list.
                        Case "ライン入力Ａ", "ライン入力１"
                            Call Make_ComboArray(cmb_Channel_list, ary_l1_ch_text)
                            ary_Channel_list = ary_l1_ch_value
                        Case "ライン入力Ｂ", "ライン入力２"
                            Call Make_ComboArray(cmb_Channel_list, ary_l2_ch_text)
                            ary_Channel_list = ary_l2_ch_value
                        Case "ライン入力Ｃ", "ライン入力３"
                            Call Make_ComboArray(cmb_Channel_list, ary_l3_ch_text)
                            ary_Channel_list = ary_l3_ch_value
                    End Select

                    ' SelectedIndex is -1 when nothing was selected, so both -1 and 0 fall back to
                    ' the first item.
                    If Index_Channel_List > 0 Then
                        cmb_Channel_list.SelectedIndex = Index_Channel_List
                    Else
                        cmb_Channel_list.SelectedIndex = 0
                    End If
                End If
            End If

        Catch ex As Exception
            '何もしない
        End Try
    End Sub

    Private Sub btn_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Clear.Click
        ' Empties the detail text box and leaves every other control as it is.
        txt_Detail.Text = ""
    End Sub

#End Region

#End Region

End Class 'FormMain
