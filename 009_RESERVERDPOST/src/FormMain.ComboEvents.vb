' Keeps FormMain's recording-setting combo boxes consistent with each other, and loads and formats
' the saved setting list. The broadcast, quality (cmb_Vrate) and encoding (cmb_Enc_type) handlers
' change each other's SelectedIndex, so one user choice can set off a chain. Analog and line-input
' sources push [TS] quality to [VR]. [TS] quality pushes the encoding to a TS entry and moves the
' broadcast off analog. RE or VR encoding moves quality off [TS]. The quality and encoding
' handlers end by calling Make_MailBody. Read_dv_Setting loads the .setting file into a 19-column
' DataView, and Make_String_Setting turns such a view plus one edited line into comma-separated
' text in the same column order. The three linked handlers and both setting routines log
' exceptions through Write_Error.
Imports System.IO

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    '放送局選択後に放送局毎の対象チャンネルをコンボボックスに設定する
    Private Sub cmb_Broadcast_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Broadcast.SelectedIndexChanged
        ' Rebuilds the channel combo for the chosen broadcast source and keeps
        ' ary_Channel_list_value paired with it. For sources named with アナログ and for line inputs,
        ' quality is also moved from [TS] to [VR]; digital and 110度CS sources leave quality alone.
        Dim idx As Integer
        Try
            ' With cls_Config.RD_Model below 1, or an empty broadcast list, the channel combo is
            ' left untouched.
            If cls_Config.RD_Model < 1 Then Exit Sub
            If cmb_Broadcast Is Nothing OrElse cmb_Broadcast.Items.Count <= 0 Then Exit Sub

            idx = 0     '新しいSETを選択した時にはidx=0を設定し直す

            cmb_Channel_list.Enabled = True
            ' The channel position is read before the list is replaced so it can be re-applied at
            ' the end; with nothing selected it is -1, which later falls to index 0.
            idx = cmb_Channel_list.SelectedIndex

            ' A fresh list means 指定なし ends with no channel values. Every other case points
            ' ary_Channel_list_value at the value list that belongs with the text list passed to
            ' Make_ComboArray.
            ary_Channel_list_value = New ArrayList
            Select Case cmb_Broadcast.Text
                Case "指定なし"
                    ' 指定なし means no channel: the list is emptied and the combo disabled.
                    cmb_Channel_list.Items.Clear()
                    cmb_Channel_list.Enabled = False
                Case "地上アナログ"
                    Call Make_ComboArray(cmb_Channel_list, ary_uva_ch_text) 'Arraylistより消込
                    ary_Channel_list_value = ary_uva_ch_value       'チャンネル値の保存

                    ' Terrestrial analog does not stay on [TS]. The first item reading [VR] is
                    ' selected, which raises cmb_Vrate_SelectedIndexChanged and so also switches
                    ' the encoding to RE or VR.
                    If cmb_Vrate.Text = "[TS]" Then
                        If cmb_Vrate IsNot Nothing AndAlso cmb_Vrate.Items.Count > 0 Then
                            For icnt As Integer = 0 To cmb_Vrate.Items.Count - 1
                                If cmb_Vrate.Items(icnt).ToString = "[VR]" Then
                                    cmb_Vrate.SelectedIndex = icnt
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                Case "地上デジタル"
                    Call Make_ComboArray(cmb_Channel_list, ary_uvd_ch_text)    'Arraylistより追加
                    ary_Channel_list_value = ary_uvd_ch_value       'チャンネル値の保存

                Case "BSアナログ"
                    Call Make_ComboArray(cmb_Channel_list, ary_bsa_ch_text)    'Arraylistより追加
                    ary_Channel_list_value = ary_bsa_ch_value      'チャンネル値の保存

                    ' Same [TS]-to-[VR] switch as terrestrial analog.
                    If cmb_Vrate.Text = "[TS]" Then
                        If cmb_Vrate IsNot Nothing AndAlso cmb_Vrate.Items.Count > 0 Then
                            For icnt As Integer = 0 To cmb_Vrate.Items.Count - 1
                                If cmb_Vrate.Items(icnt).ToString = "[VR]" Then
                                    cmb_Vrate.SelectedIndex = icnt
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                Case "BSデジタル"
                    Call Make_ComboArray(cmb_Channel_list, ary_bsd_ch_text)    'Arraylistより追加
                    ary_Channel_list_value = ary_bsd_ch_value       'チャンネル値の保存

                Case "110度CS"
                    Call Make_ComboArray(cmb_Channel_list, ary_csd_ch_text)    'Arraylistより追加
                    ary_Channel_list_value = ary_csd_ch_value       'チャンネル値の保存

                ' Both spellings of each line input share one channel list, and all three line
                ' inputs also apply the [TS]-to-[VR] switch.
                Case "ライン入力Ａ", "ライン入力１"
                    Call Make_ComboArray(cmb_Channel_list, ary_l1_ch_text)     'Arraylistより追加
                    ary_Channel_list_value = ary_l1_ch_value

                    If cmb_Vrate.Text = "[TS]" Then
                        If cmb_Vrate IsNot Nothing AndAlso cmb_Vrate.Items.Count > 0 Then
                            For icnt As Integer = 0 To cmb_Vrate.Items.Count - 1
                                If cmb_Vrate.Items(icnt).ToString = "[VR]" Then
                                    cmb_Vrate.SelectedIndex = icnt
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                Case "ライン入力Ｂ", "ライン入力２"
                    Call Make_ComboArray(cmb_Channel_list, ary_l2_ch_text)     'Arraylistより追加
                    ary_Channel_list_value = ary_l2_ch_value

                    If cmb_Vrate.Text = "[TS]" Then
                        If cmb_Vrate IsNot Nothing AndAlso cmb_Vrate.Items.Count > 0 Then
                            For icnt As Integer = 0 To cmb_Vrate.Items.Count - 1
                                If cmb_Vrate.Items(icnt).ToString = "[VR]" Then
                                    cmb_Vrate.SelectedIndex = icnt
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                Case "ライン入力Ｃ", "ライン入力３"
                    Call Make_ComboArray(cmb_Channel_list, ary_l3_ch_text)     'Arraylistより追加
                    ary_Channel_list_value = ary_l3_ch_value

                    If cmb_Vrate.Text = "[TS]" Then
                        If cmb_Vrate IsNot Nothing AndAlso cmb_Vrate.Items.Count > 0 Then
                            For icnt As Integer = 0 To cmb_Vrate.Items.Count - 1
                                If cmb_Vrate.Items(icnt).ToString = "[VR]" Then
                                    cmb_Vrate.SelectedIndex = icnt
                                    Exit For
                                End If
                            Next
                        End If
                    End If
            End Select

            ' Example: channel 3 was selected, the new list is loaded, and index 3 is selected
            ' again. A previous index of 0 or -1 selects the first entry.
            If idx > 0 Then
                cmb_Channel_list.SelectedIndex = idx
            Else
                cmb_Channel_list.SelectedIndex = 0
            End If
        Catch ex As Exception
            Call Write_Error("cmb_Broadcast_SelectedIndexChanged", ex.Message)
        End Try
    End Sub

    '画質変換操作<--録画機種選択中のみ行う
    Private Sub cmb_Vrate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Vrate.SelectedIndexChanged
        ' Decides which quality detail combos apply to the chosen quality and aligns the encoding
        ' with it. The block runs only when cls_Config.RD_Model is at least 1 and the quality list
        ' is non-empty, but Make_MailBody is called either way.
        Try
            If cls_Config.RD_Model >= 1 AndAlso cmb_Vrate IsNot Nothing AndAlso cmb_Vrate.Items.Count > 0 Then

                ' Both detail combos are first shown and enabled, so [VR] and any unlisted quality
                ' keep them usable; the cases below only take options away.
                cmb_Vbitrate.Visible = True
                cmb_Vbitrate.Enabled = True
                cmb_Amode.Visible = True
                cmb_Amode.Enabled = True
                Select Case cmb_Vrate.Text
                    ' [TS] fixes bitrate and audio mode at their first entries and locks both.
                    Case "[TS]"
                        cmb_Vbitrate.Enabled = False
                        cmb_Amode.Enabled = False

                        cmb_Vbitrate.SelectedIndex = 0
                        cmb_Amode.SelectedIndex = 0

                        ' When the encoding is still RE or VR, [TS] forces a TS encoding and moves
                        ' the broadcast away from an analog source.
                        If cmb_Enc_type IsNot Nothing Then
                            If (cmb_Enc_type.Items.Count > 0 _
                                    AndAlso (cmb_Enc_type.Text = "RE" _
                                    Or cmb_Enc_type.Text = "VR")) Then

                                ' The broadcast steps one place: to the previous item when the
                                ' analog source is last, otherwise to the next. For example, with
                                ' 6 sources and index 5 selected, index 4 is chosen. This fires
                                ' cmb_Broadcast_SelectedIndexChanged for the new source.
                                If InStr(cmb_Broadcast.Text, "アナログ") > 0 Then
                                    If cmb_Broadcast.SelectedIndex + 1 = cmb_Broadcast.Items.Count Then
                                        cmb_Broadcast.SelectedIndex = cmb_Broadcast.SelectedIndex - 1
                                    Else
                                        cmb_Broadcast.SelectedIndex = cmb_Broadcast.SelectedIndex + 1
                                    End If
                                End If

                                ' InStr matches the first item in list order whose text contains
                                ' TS, such as TS, TS1 or TS2. Selecting it runs
                                ' cmb_Enc_type_SelectedIndexChanged, whose TS case points back at
                                ' the [TS] quality already chosen.
                                For icnt As Integer = 0 To cmb_Enc_type.Items.Count - 1
                                    If InStr(cmb_Enc_type.Items.Item(icnt).ToString, "TS") > 0 _
                                            Then
                                        cmb_Enc_type.SelectedIndex = icnt
                                        Exit For
                                    End If
                                Next
                            End If
                        End If

                    ' [VR] keeps both detail combos enabled and selects the first RE or VR
                    ' encoding.
                    Case "[VR]"
                        If cmb_Enc_type IsNot Nothing Then
                            If cmb_Enc_type.Items.Count > 0 Then
                                For icnt As Integer = 0 To cmb_Enc_type.Items.Count - 1
                                    If cmb_Enc_type.Items.Item(icnt).ToString = "RE" _
                                            Or cmb_Enc_type.Items.Item(icnt).ToString = "VR" Then
                                        cmb_Enc_type.SelectedIndex = icnt
                                        Exit For
                                    End If
                                Next
                            End If
                        End If

                    ' [TSE] locks only the audio mode at its first entry; bitrate stays
                    ' selectable, and the encoding goes to the first RE or VR item.
                    Case "[TSE]"
                        cmb_Amode.Enabled = False
                        cmb_Amode.SelectedIndex = 0
                        If cmb_Enc_type IsNot Nothing AndAlso cmb_Enc_type.Items.Count > 0 Then
                            For icnt As Integer = 0 To cmb_Enc_type.Items.Count - 1
                                If cmb_Enc_type.Items.Item(icnt).ToString = "RE" _
                                        Or cmb_Enc_type.Items.Item(icnt).ToString = "VR" Then

                                    cmb_Enc_type.SelectedIndex = icnt
                                    Exit For
                                End If
                            Next
                        End If
                End Select
            End If

            ' The description is refreshed after every quality change, whether or not the block
            ' above ran.
            Call Make_MailBody()        '録画時設定の解説文を作成する
        Catch ex As Exception
            Call Write_Error("cmb_Vrate_SelectedIndexChanged", ex.Message)
        End Try
    End Sub

    '変換形式操作
    Private Sub cmb_Enc_type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Enc_type.SelectedIndexChanged
        ' Keeps quality consistent with the chosen encoding, without the RD_Model check the
        ' quality handler uses. RE or VR moves quality off [TS], and TS, TS1 or TS2 puts it on
        ' [TS].
        Try
            Select Case cmb_Enc_type.Text
                Case "RE", "VR"
                    If cmb_Vrate IsNot Nothing Then
                        If cmb_Vrate.Items.Count > 0 _
                                AndAlso cmb_Vrate.Text = "[TS]" Then

                            ' Quality leaves [TS] by stepping to a neighbour: the previous item if
                            ' [TS] is last, otherwise the next. For example, [TS] at index 3 of 4
                            ' gives index 2. The step fires cmb_Vrate_SelectedIndexChanged for
                            ' that neighbour.
                            If cmb_Vrate.SelectedIndex + 1 = cmb_Vrate.Items.Count Then
                                cmb_Vrate.SelectedIndex = cmb_Vrate.SelectedIndex - 1
                            Else
                                cmb_Vrate.SelectedIndex = cmb_Vrate.SelectedIndex + 1
                            End If
                        End If
                    End If

                Case "TS", "TS1", "TS2"
                    If cmb_Vrate IsNot Nothing Then
                        If cmb_Vrate.Items.Count > 0 Then
                            ' Selects the first [TS] item. When [TS] is already chosen the index
                            ' does not change, so no further quality event follows.
                            For icnt As Integer = 0 To cmb_Vrate.Items.Count - 1
                                If cmb_Vrate.Items.Item(icnt).ToString = "[TS]" Then
                                    cmb_Vrate.SelectedIndex = icnt
                                    Exit For
                                End If
                            Next
                        End If
                    End If
            End Select

            Call Make_MailBody()        '録画時設定の解説文を作成する
        Catch ex As Exception
            Call Write_Error("cmb_Enc_type_SelectedIndexChanged", ex.Message)
        End Try
    End Sub

    '予約時設定の状態を文字出力する
    Function Make_String_Setting(ByVal dv_Set As DataView, ByVal dv_Line As String, ByVal Index As Integer, ByVal Mode As Boolean) As String
        ' Builds CRLF-terminated lines of 19 comma-joined fields, columns 0 to 18 in the order
        ' Read_dv_Setting defines. Mode True rewrites the list with dv_Line in place of the row at
        ' Index; Mode False puts dv_Line first and keeps every row. Example: rows A, B, C with
        ' Index 1 give A, dv_Line, C in Mode True, and dv_Line, A, B, C in Mode False.
        Dim setting As String = ""
        Try
            If Mode = True Then
                ' In Mode True an empty view returns an empty string without dv_Line. An Index
                ' outside 0 to Count-1 replaces no row, so dv_Line is absent there too.
                If dv_Set.Count <= 0 Then Return setting
                For icnt As Integer = 0 To dv_Set.Count - 1
                    If icnt = Index Then
                        setting &= dv_Line & vbCrLf
                    Else
                        ' Fields are joined without quoting, so values must be free of commas to
                        ' read back as the same 19 columns.
                        setting &= dv_Set(icnt).Item(0)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(1)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(2)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(3)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(4)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(5)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(6)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(7)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(8)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(9)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(10)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(11)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(12)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(13)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(14)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(15)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(16)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(17)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(18)
                        setting &= vbCrLf
                    End If
                Next

            Else
                ' Mode False always writes dv_Line, so an empty view still gives that single line.
                setting &= dv_Line & vbCrLf
                If dv_Set.Count > 0 Then
                    For icnt As Integer = 0 To dv_Set.Count - 1
                        setting &= dv_Set(icnt).Item(0)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(1)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(2)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(3)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(4)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(5)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(6)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(7)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(8)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(9)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(10)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(11)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(12)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(13)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(14)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(15)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(16)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(17)
                        setting &= ","
                        setting &= dv_Set(icnt).Item(18)
                        setting &= vbCrLf
                    Next
                End If
            End If
        Catch ex As Exception
            ' On failure the text built up to that point is returned.
            Call Write_Error("Make_String_Setting", ex.Message)
        End Try

        Return setting
    End Function

    '予約時設定状態一覧をDataviewで返す
    Function Read_dv_Setting() As DataView
        ' Loads each line of the .setting file as one row of a 19-column string table and returns
        ' a view over it, or Nothing if anything fails.
        Dim temp As Array
        Dim dtb_Set As New DataTable
        Dim drw_Temp As DataRow
        Dim dfv_Set As DataView = Nothing
        Dim File_Setting As String = ""
        Dim f_setting As FileStream
        Dim read_setting As StreamReader
        Try
            ' Column order matters: rows are filled by position through ItemArray, and
            ' Make_String_Setting writes fields 0 to 18 in this same order.
            dtb_Set.Columns.Add(New DataColumn("SET_NAME", GetType(String)))            '設定名を格納するカラム

            dtb_Set.Columns.Add(New DataColumn("cmb_Genre", GetType(String)))           'ジャンルを示すカラム
            dtb_Set.Columns.Add(New DataColumn("cmb_Rec_priority", GetType(String)))    '録画方法を示すカラム
            dtb_Set.Columns.Add(New DataColumn("cmb_Auto_delete", GetType(String)))     '自動削除を示すカラム
            dtb_Set.Columns.Add(New DataColumn("cmb_Disc", GetType(String)))            'ドライブレター
            dtb_Set.Columns.Add(New DataColumn("cmb_Folder", GetType(String)))          'フォルダー
            dtb_Set.Columns.Add(New DataColumn("cmb_Vrate", GetType(String)))           '録画画質を示すカラム
            dtb_Set.Columns.Add(New DataColumn("cmb_Vbitrate", GetType(String)))        '録画画質(品質)を示すカラム
            dtb_Set.Columns.Add(New DataColumn("cmb_Amode", GetType(String)))          '音声モードを示すカラム
            dtb_Set.Columns.Add(New DataColumn("cmb_Aspect", GetType(String)))          'アスペクト比を示すカラム
            dtb_Set.Columns.Add(New DataColumn("cmb_Dvdr", GetType(String)))            '録画種類を示すカラム
            dtb_Set.Columns.Add(New DataColumn("cmb_LVoice", GetType(String)))          '再生時の音声を示すカラム
            dtb_Set.Columns.Add(New DataColumn("cmb_Edge_left", GetType(String)))       'エッジ効果の有無を示すカラム
            dtb_Set.Columns.Add(New DataColumn("cmb_BAutoChapter", GetType(String)))    '番組検索用キーワードを示すカラム
            dtb_Set.Columns.Add(New DataColumn("cmb_MagicChapter", GetType(String)))    'マジックチャプター設定を示すカラム
            dtb_Set.Columns.Add(New DataColumn("cmb_CM_Chapter", GetType(String)))      'CM排除チャプター設定を示すカラム
            dtb_Set.Columns.Add(New DataColumn("cmb_BVPerform", GetType(String)))       'ベリファイ設定を示すカラム
            dtb_Set.Columns.Add(New DataColumn("cmb_BAudioAutoChapter", GetType(String)))       '音声自動チャプター設定を示すのカラム
            dtb_Set.Columns.Add(New DataColumn("cmb_BDvdAutoChapter", GetType(String)))       'DVDチャプター設定を示すのカラム

            ' The file sits in the directory from GetAssmblyDirecrtory and takes the executable's
            ' name with a .setting extension.
            File_Setting = GetAssmblyDirecrtory() & "\" & Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".setting"
            ' OpenOrCreate creates a missing file empty, so a first run yields a view with no rows
            ' rather than an error.
            f_setting = New FileStream(File_Setting, FileMode.OpenOrCreate, FileAccess.Read)
            Using (f_setting)
                read_setting = New StreamReader(f_setting, enc_jis)
                Using (read_setting)
                    Do Until (read_setting.EndOfStream)
                        ' Each line is split on commas with no quote handling; a line with more
                        ' than 19 fields makes the ItemArray assignment throw.
                        temp = read_setting.ReadLine.Split(",")

                        drw_Temp = dtb_Set.NewRow
                        drw_Temp.ItemArray = temp
                        dtb_Set.Rows.Add(drw_Temp)
                    Loop
                End Using
            End Using

            ' The view is created only after the whole file is read, so an exception part way
            ' through returns Nothing instead of a partial view.
            dfv_Set = New DataView(dtb_Set)
        Catch ex As Exception
            Call Write_Error("Read_dv_Setting", ex.Message)
            MessageBox.Show(ex.Message, "例外エラー発生(Read_dv_Setting)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

        Return dfv_Set
    End Function

    ''' <summary>
    ''' Turns a stored index string into a combo index: numeric text is converted, anything else
    ''' gives 0, and a negative result becomes 0. Examples: "3" gives 3, "-2" gives 0, "abc" gives
    ''' 0, and "2.6" is rounded to 3 by the implicit conversion.
    ''' </summary>
    Private Function ComboDefault(ByVal index As String) As Integer
        Dim idefault As Integer = 0

        If IsNumeric(index) Then
            idefault = index
        Else
            idefault = 0
        End If

        ComboDefault = idefault
        If idefault < 0 Then ComboDefault = 0
    End Function

    '日付1でイベントが発生した場合、予約日付をクリア
    Private Sub cmb_Date1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Date1.SelectedIndexChanged
        ' Choosing a date in cmb_Date1 only checks rbo_Week. With default radio-button behaviour,
        ' that unchecks the other radio buttons sharing its container.
        rbo_Week.Checked = True
    End Sub

End Class
