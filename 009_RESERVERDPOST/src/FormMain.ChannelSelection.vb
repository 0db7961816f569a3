Option Strict Off
Option Explicit On

Imports RESERVE_RD_POST.ClassMain
Imports VB = Microsoft.VisualBasic

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ' チャンネルデータ(テキストのみをまとめたArrayListデータ)

    Private Sub Make_Channel2()
        ' The three counters are shared by every band scan below. i_loop indexes the band text
        ' list, i_loop2 indexes cmb_Broadcast and i_loop3 indexes cmb_Enc_type.
        Dim i_loop As Integer
        Dim i_loop2 As Integer
        Dim i_loop3 As Integer
        Dim ch_construction As String

        i_loop = 0
        i_loop2 = 0
        i_loop3 = 0
        ch_construction = ""

        Try

            ' A missing key gives Nothing, which equals "" under VB string comparison, so an
            ' unknown channel falls through to the code lookup below.
            ch_construction = Channel_Data(Current_Channel)
            ' データからチャンネルが引けなかった場合、CDから引き直してみる
            If ch_construction = "" Then

                ' This is a reverse lookup by value, and the first key found wins. Hashtable order
                ' is unspecified, so if several keys share one code, which key is used is not
                ' fixed.
                For Each key As String In Channel_Get_RD_Data.Keys
                    ' Under Option Strict Off this = is resolved at run time from the actual types
                    ' of the stored value and Current_ChannelCD.
                    If Channel_Get_RD_Data(key) = Current_ChannelCD Then
                        ' The key found here is a channel name. It is matched against the band
                        ' text lists below in the same way as a name taken from Channel_Data.
                        ch_construction = key
                        Exit For
                    End If
                Next

            End If

            ' CDからも引き直せない場合そのまま使う
            If ch_construction = "" Then
                ' If Current_Channel is Nothing, ch_construction stays Nothing. The first .Replace
                ' on it then throws as soon as any band list has an entry, so the Catch logs the
                ' error and no default channel is chosen.
                ch_construction = Current_Channel
            End If

            ' Bands are tried in a fixed order: terrestrial analog, terrestrial digital, BS
            ' analog, BS digital, 110度CS, then line inputs 1 to 3. A name held in both
            ' ary_uva_ch_text and ary_uvd_ch_text therefore selects the analog band.
            For i_loop = 0 To ary_uva_ch_text.Count - 1
                ' Spaces are stripped on both sides, so "NHK 1" matches "NHK1".
                If ary_uva_ch_text(i_loop).Replace(" ", "") = ch_construction.Replace(" ", "") Then
                    ' The list index is reused as the combo index, so the combo must be filled
                    ' from this same list before selecting.
                    Make_ComboArray(cmb_Channel_list, ary_uva_ch_text)
                    cmb_Channel_list.SelectedIndex = i_loop
                    ' Each item is compared with a late-bound =, so its text must equal the
                    ' broadcast name exactly. The first matching entry is used.
                    For i_loop2 = 0 To cmb_Broadcast.Items.Count - 1
                        If cmb_Broadcast.Items(i_loop2) = "地上アナログ" Then
                            ' When the index actually changes, this raises
                            ' cmb_Broadcast_SelectedIndexChanged if a recorder model is set. That
                            ' handler rebuilds cmb_Channel_list from the same band list and
                            ' reselects the index chosen above, so the channel choice survives.
                            ' For this analogue band it also switches a [TS] quality to [VR].
                            cmb_Broadcast.SelectedIndex = i_loop2
                            ' エンコードタイプ設定
                            If cmb_Enc_type.Text = "TS1" Then
                                ' Only the exact text TS1 triggers this step; TS and TS2 are left
                                ' as they are. The loop has no Exit For, so if RE appears more
                                ' than once the last one is selected. The change raises
                                ' cmb_Enc_type_SelectedIndexChanged, which moves a quality still
                                ' at [TS] to its neighbouring entry.
                                For i_loop3 = 0 To cmb_Enc_type.Items.Count - 1
                                    If cmb_Enc_type.Items(i_loop3) = "RE" Then
                                        cmb_Enc_type.SelectedIndex = i_loop3
                                    End If
                                Next
                            End If
                            ' If no broadcast item has the expected text, the channel list is
                            ' still replaced and the broadcast selection is left unchanged.
                            Exit For
                        End If
                    Next
                    ' Stop at the first band that holds the channel, so later lists cannot
                    ' override it.
                    Exit Sub
                End If
            Next

            ' For terrestrial digital only the broadcast entry is selected, and the encoding is
            ' kept whatever it was.
            For i_loop = 0 To ary_uvd_ch_text.Count - 1
                If ary_uvd_ch_text(i_loop).Replace(" ", "") = ch_construction.Replace(" ", "") Then
                    Make_ComboArray(cmb_Channel_list, ary_uvd_ch_text)
                    cmb_Channel_list.SelectedIndex = i_loop
                    For i_loop2 = 0 To cmb_Broadcast.Items.Count - 1
                        If cmb_Broadcast.Items(i_loop2) = "地上デジタル" Then
                            cmb_Broadcast.SelectedIndex = i_loop2
                            Exit For
                        End If
                    Next
                    Exit Sub
                End If
            Next

            ' BS analog repeats the terrestrial analog steps. The broadcast entry is selected, and
            ' a TS1 encoding is changed to the last RE entry.
            For i_loop = 0 To ary_bsa_ch_text.Count - 1
                If ary_bsa_ch_text(i_loop).Replace(" ", "") = ch_construction.Replace(" ", "") Then
                    Make_ComboArray(cmb_Channel_list, ary_bsa_ch_text)
                    cmb_Channel_list.SelectedIndex = i_loop
                    For i_loop2 = 0 To cmb_Broadcast.Items.Count - 1
                        If cmb_Broadcast.Items(i_loop2) = "BSアナログ" Then
                            cmb_Broadcast.SelectedIndex = i_loop2
                            ' エンコードタイプ設定
                            If cmb_Enc_type.Text = "TS1" Then
                                For i_loop3 = 0 To cmb_Enc_type.Items.Count - 1
                                    If cmb_Enc_type.Items(i_loop3) = "RE" Then
                                        cmb_Enc_type.SelectedIndex = i_loop3
                                    End If
                                Next
                            End If
                            Exit For
                        End If
                    Next
                    Exit Sub
                End If
            Next

            ' BS digital, like 110度CS below, selects only the broadcast entry and leaves the
            ' encoding unchanged.
            For i_loop = 0 To ary_bsd_ch_text.Count - 1
                If ary_bsd_ch_text(i_loop).Replace(" ", "") = ch_construction.Replace(" ", "") Then
                    Make_ComboArray(cmb_Channel_list, ary_bsd_ch_text)
                    cmb_Channel_list.SelectedIndex = i_loop
                    For i_loop2 = 0 To cmb_Broadcast.Items.Count - 1
                        If cmb_Broadcast.Items(i_loop2) = "BSデジタル" Then
                            cmb_Broadcast.SelectedIndex = i_loop2
                            Exit For
                        End If
                    Next
                    Exit Sub
                End If
            Next

            For i_loop = 0 To ary_csd_ch_text.Count - 1
                If ary_csd_ch_text(i_loop).Replace(" ", "") = ch_construction.Replace(" ", "") Then
                    Make_ComboArray(cmb_Channel_list, ary_csd_ch_text)
                    cmb_Channel_list.SelectedIndex = i_loop
                    For i_loop2 = 0 To cmb_Broadcast.Items.Count - 1
                        If cmb_Broadcast.Items(i_loop2) = "110度CS" Then
                            cmb_Broadcast.SelectedIndex = i_loop2
                            Exit For
                        End If
                    Next
                    Exit Sub
                End If
            Next

            ' Each line input list maps to a broadcast entry under either of its two names, and
            ' the first entry matching either name is taken. As for the analogue bands, a TS1
            ' encoding is then switched to RE.
            For i_loop = 0 To ary_l1_ch_text.Count - 1
                If ary_l1_ch_text(i_loop).Replace(" ", "") = ch_construction.Replace(" ", "") Then
                    Make_ComboArray(cmb_Channel_list, ary_l1_ch_text)
                    cmb_Channel_list.SelectedIndex = i_loop
                    For i_loop2 = 0 To cmb_Broadcast.Items.Count - 1
                        ' Either spelling of the line name is accepted, because the broadcast list
                        ' may use a full-width letter or a full-width digit.
                        If cmb_Broadcast.Items(i_loop2) = "ライン入力Ａ" Or cmb_Broadcast.Items(i_loop2) = "ライン入力１" Then
                            cmb_Broadcast.SelectedIndex = i_loop2
                            ' エンコードタイプ設定
                            If cmb_Enc_type.Text = "TS1" Then
                                For i_loop3 = 0 To cmb_Enc_type.Items.Count - 1
                                    If cmb_Enc_type.Items(i_loop3) = "RE" Then
                                        cmb_Enc_type.SelectedIndex = i_loop3
                                    End If
                                Next
                            End If
                            Exit For
                        End If
                    Next
                    Exit Sub
                End If
            Next

            ' Line input 2 follows the same steps as line input 1, with the ２ or Ｂ forms of the
            ' broadcast name.
            For i_loop = 0 To ary_l2_ch_text.Count - 1
                If ary_l2_ch_text(i_loop).Replace(" ", "") = ch_construction.Replace(" ", "") Then
                    Make_ComboArray(cmb_Channel_list, ary_l2_ch_text)
                    cmb_Channel_list.SelectedIndex = i_loop
                    For i_loop2 = 0 To cmb_Broadcast.Items.Count - 1
                        If cmb_Broadcast.Items(i_loop2) = "ライン入力Ｂ" Or cmb_Broadcast.Items(i_loop2) = "ライン入力２" Then
                            cmb_Broadcast.SelectedIndex = i_loop2
                            ' エンコードタイプ設定
                            If cmb_Enc_type.Text = "TS1" Then
                                For i_loop3 = 0 To cmb_Enc_type.Items.Count - 1
                                    If cmb_Enc_type.Items(i_loop3) = "RE" Then
                                        cmb_Enc_type.SelectedIndex = i_loop3
                                    End If
                                Next
                            End If
                            Exit For
                        End If
                    Next
                    Exit Sub
                End If
            Next

            ' Line input 3 is the last list tried. A name found in none of the eight lists falls
            ' through to the terrestrial analog default. That default fills cmb_Channel_list and
            ' selects its first entry, but leaves cmb_Broadcast as it was, so the two combos can
            ' then disagree.
            For i_loop = 0 To ary_l3_ch_text.Count - 1
                If ary_l3_ch_text(i_loop).Replace(" ", "") = ch_construction.Replace(" ", "") Then
                    Make_ComboArray(cmb_Channel_list, ary_l3_ch_text)
                    cmb_Channel_list.SelectedIndex = i_loop
                    For i_loop2 = 0 To cmb_Broadcast.Items.Count - 1
                        If cmb_Broadcast.Items(i_loop2) = "ライン入力Ｃ" Or cmb_Broadcast.Items(i_loop2) = "ライン入力３" Then
                            cmb_Broadcast.SelectedIndex = i_loop2
                            ' エンコードタイプ設定
                            If cmb_Enc_type.Text = "TS1" Then
                                For i_loop3 = 0 To cmb_Enc_type.Items.Count - 1
                                    If cmb_Enc_type.Items(i_loop3) = "RE" Then
                                        cmb_Enc_type.SelectedIndex = i_loop3
                                    End If
                                Next
                            End If
                            Exit For
                        End If
                    Next
                    ' Returning here skips the terrestrial analog default below. That default is
                    ' reached only when no list holds the channel name.
                    Exit Sub
                End If
            Next

            ' この時点でチャンネルが未定の場合、地上ＴＶを設定
            Make_ComboArray(cmb_Channel_list, ary_uva_ch_text)
            ' An empty terrestrial analog list makes index 0 out of range; the exception is caught
            ' below.
            cmb_Channel_list.SelectedIndex = 0

        Catch ex As Exception
            ' Any failure is logged and swallowed, and the combos keep whatever state they had
            ' reached.
            Write_Error("Make_Channel2", ex.Message)
        End Try
    End Sub

End Class
