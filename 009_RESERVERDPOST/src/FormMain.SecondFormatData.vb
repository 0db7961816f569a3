' Builds the URL-encoded body for a recording reservation POST from this form's controls and
' writes it into the ByRef argument, replacing whatever it held. Most combo boxes are read through
' a parallel list, so the selected index picks the value at the same position in the matching
' ary_*_value list. Such a field is added only when that index lies inside the list. The
' RD_Model_EXT flag chooses between two partly different field sets. The fixed trailer and
' end_form marker always come last.
Imports System.Text

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <param name="PostData">POSTデータ</param>
    Public Sub Make_Post_Data2(ByRef PostData As String)

        ' The first assignment overwrites PostData, so any incoming value is discarded; every
        ' later field starts with "&".
        If chk_BExec.Checked = True Then
            '予約する
            PostData = "bExec=ON"
        Else
            '予約しない
            PostData = "bExec=OFF"
        End If
        'タイトル
        PostData = PostData & "&title_name=" & System.Web.HttpUtility.UrlEncode(txt_Title.Text, Me.enc_jis)
        '登録名
        PostData = PostData & "&detail=" & System.Web.HttpUtility.UrlEncode(txt_Detail.Text, Me.enc_jis)
        'ジャンル
        If ary_Genre_value.Count >= cmb_Genre.SelectedIndex + 1 And 0 < ary_Genre_value.Count And 0 <= cmb_Genre.SelectedIndex Then
            ' Guard pattern used throughout: Count 3 with index 2 passes (3 >= 3), while index -1
            ' (nothing selected) or an empty list skips the field entirely. The genre value itself
            ' is appended without encoding.
            PostData = PostData & "&genre=" & ary_Genre_value.Item(cmb_Genre.SelectedIndex)
        End If
        '録画タイプ
        Dim Work_Type As String
        ' Maps the displayed encoding type to a numeric code: "R2" gives 2, "TS1" or "TS" gives 3,
        ' "TS2" gives 4, and any other text, including empty, falls back to 1.
        Select Case cmb_Enc_type.Text
            Case "R2"
                Work_Type = "2"
            Case "TS1", "TS"
                Work_Type = "3"
            Case "TS2"
                Work_Type = "4"
            Case Else
                Work_Type = "1"
        End Select
        PostData = PostData & "&enc_type=" & Work_Type

        'チャンネルと放送波
        PostData = PostData & "&start_form="
        ' An empty start_form key is sent just before the broadcast and channel fields.
        If ary_Broadcast_value.Count >= cmb_Broadcast.SelectedIndex + 1 And 0 < ary_Broadcast_value.Count And 0 <= cmb_Broadcast.SelectedIndex Then
            PostData = PostData & "&broadcast=" & ary_Broadcast_value.Item(cmb_Broadcast.SelectedIndex)
        End If
        If ary_Channel_list_value.Count >= cmb_Channel_list.SelectedIndex + 1 And 0 < ary_Channel_list_value.Count And 0 <= cmb_Channel_list.SelectedIndex Then
            ' The channel value is encoded without enc_jis and the whole result is uppercased, so
            ' both percent escapes and letters become upper case, e.g. "%2f" becomes "%2F".
            PostData = PostData & "&channel_list=" & StrConv(System.Web.HttpUtility.UrlEncode(ary_Channel_list_value.Item(cmb_Channel_list.SelectedIndex)), VbStrConv.Uppercase)
        End If

        '機種切り分け
        If Me.cls_Config.RD_Model_EXT = False Then
            'DVDの優先度
            If ary_Rec_priority_value.Count >= cmb_Rec_priority.SelectedIndex + 1 And 0 < ary_Rec_priority_value.Count And 0 <= cmb_Rec_priority.SelectedIndex Then
                PostData = PostData & "&rec_priority=" & ary_Rec_priority_value.Item(cmb_Rec_priority.SelectedIndex)
            End If
        End If
        '毎曜日にチェックを入れる
        If rbo_Week.Checked = True Then
            '日付
            If Me.cls_Config.RD_Model_EXT = False Then
                ' For models without RD_Model_EXT, weekly recurrence is flagged with
                ' maiyoubi_type=1 and the choice goes in date1.
                PostData = PostData & "&maiyoubi_type=1"
                If ary_Date1.Count >= cmb_Date1.SelectedIndex + 1 And 0 < ary_Date1.Count And 0 <= cmb_Date1.SelectedIndex Then
                    PostData = PostData & "&date1=" & ary_Date1_value.Item(cmb_Date1.SelectedIndex)
                End If
            Else
                ' Models with RD_Model_EXT send no maiyoubi_type and put the recurrence choice in
                ' the date field instead.
                If ary_Date1.Count >= cmb_Date1.SelectedIndex + 1 And 0 < ary_Date1.Count And 0 <= cmb_Date1.SelectedIndex Then
                    PostData = PostData & "&date=" & ary_Date1_value.Item(cmb_Date1.SelectedIndex)
                End If
            End If
        Else
            '毎曜日にチェックを入れない
            If Me.cls_Config.RD_Model_EXT = False Then
                PostData = PostData & "&maiyoubi_type=0"
            End If
            ' A single date becomes "yyyy/MM/dd(" plus the weekday name looked up by Weekday's 1
            ' (Sunday) to 7 (Saturday) result, then ")". HttpUtility.UrlEncode leaves parentheses
            ' unescaped, so they are replaced with %28 and %29 by hand. Uppercasing then turns the
            ' encoded slash "%2f" into "%2F".
            PostData = PostData & "&date=" & StrConv(System.Web.HttpUtility.UrlEncode( _
                                                        Format(dtp_Date.Value, "yyyy/MM/dd") + _
                                                        "(" + ClassMain.Weekday_Name(Weekday(dtp_Date.Value, vbSunday)) + ")" _
                                                        , Me.enc_jis).Replace("(", "%28").Replace(")", "%29") _
                                                        , VbStrConv.Uppercase)
        End If
        '開始・終了時間
        PostData = PostData & "&start_hour=" & txt_StartTime.Text.Split(":")(0)
        ' Both time boxes must contain a colon: "21:30" yields hour 21 and minute 30, but text
        ' without ":" makes index 1 throw IndexOutOfRangeException.
        PostData = PostData & "&start_minute=" & txt_StartTime.Text.Split(":")(1)
        PostData = PostData & "&end_hour=" & txt_EndTime.Text.Split(":")(0)
        PostData = PostData & "&end_minute=" & txt_EndTime.Text.Split(":")(1)

        'ドライブDisc
        If ary_Disc_value.Count >= cmb_Disc.SelectedIndex + 1 And 0 < ary_Disc_value.Count And 0 <= cmb_Disc.SelectedIndex Then
            PostData = PostData & "&disc=" & ary_Disc_value.Item(cmb_Disc.SelectedIndex)
        End If
        'フォルダ
        If ary_Folder_value.Count >= cmb_Folder.SelectedIndex + 1 And 0 < ary_Folder_value.Count And 0 <= cmb_Folder.SelectedIndex Then
            ' Folder names are encoded with enc_jis, unlike the channel value above.
            PostData = PostData & "&folder=" & System.Web.HttpUtility.UrlEncode(ary_Folder_value.Item(cmb_Folder.SelectedIndex), Me.enc_jis)
        End If
        'ビデオレート
        If ary_Vbitrate_value.Count >= cmb_Vbitrate.SelectedIndex + 1 And 0 < ary_Vbitrate_value.Count And 0 <= cmb_Vbitrate.SelectedIndex Then
            ' vrate and amode go out for every model; for models without RD_Model_EXT the same
            ' selections are repeated as the digital mode fields below.
            PostData = PostData & "&vrate=" & ary_Vbitrate_value.Item(cmb_Vbitrate.SelectedIndex)
        End If
        'オーディオモード
        If ary_Amode_value.Count >= cmb_Amode.SelectedIndex + 1 And 0 < ary_Amode_value.Count And 0 <= cmb_Amode.SelectedIndex Then
            PostData = PostData & "&amode=" & ary_Amode_value.Item(cmb_Amode.SelectedIndex)
        End If

        '録画モード
        If Me.cls_Config.RD_Model_EXT = False Then
            ' Work_Type is reused for the digital video type: "[TS]" gives 128, "[TSE]" gives 2,
            ' and "[VR]" or any other text gives 1.
            Select Case cmb_Vrate.Text
                Case "[TS]"
                    Work_Type = "128"
                Case "[VR]"
                    Work_Type = "1"
                Case "[TSE]"
                    Work_Type = "2"
                Case Else
                    Work_Type = "1"
            End Select
            PostData = PostData & "&videotype_digital=" & Work_Type

            ' When the bitrate combo is disabled the key is still sent, with an empty value,
            ' rather than left out.
            If cmb_Vbitrate.Enabled = True Then
                If ary_Vbitrate_value.Count >= cmb_Vbitrate.SelectedIndex + 1 And 0 < ary_Vbitrate_value.Count And 0 <= cmb_Vbitrate.SelectedIndex Then
                    PostData = PostData & "&videomode_digital=" & ary_Vbitrate_value.Item(cmb_Vbitrate.SelectedIndex)
                End If
            Else
                PostData = PostData & "&videomode_digital="
            End If

            ' The audio mode follows the same pattern as the bitrate: sent only when enabled and
            ' in range, otherwise sent empty.
            If cmb_Amode.Enabled = True Then
                If ary_Amode_value.Count >= cmb_Amode.SelectedIndex + 1 And 0 < ary_Amode_value.Count And 0 <= cmb_Amode.SelectedIndex Then
                    PostData = PostData & "&audiomode_digital=" & ary_Amode_value.Item(cmb_Amode.SelectedIndex)
                End If
            Else
                PostData = PostData & "&audiomode_digital="
            End If
        End If
        ' Fields only for RD_Model_EXT models; each one depends on its combo being visible as well
        ' as on the usual index check.
        If Me.cls_Config.RD_Model_EXT = True Then
            'アスペクト比
            If cmb_Aspect.Visible = True Then
                If ary_Aspect_value.Count >= cmb_Aspect.SelectedIndex + 1 And 0 < ary_Aspect_value.Count And 0 <= cmb_Aspect.SelectedIndex Then
                    PostData = PostData & "&aspect=" & ary_Aspect_value.Item(cmb_Aspect.SelectedIndex)
                End If
            End If
            If cmb_BAudioAutoChapter.Visible = True Then
                If ary_BAudioAutoChapter_value.Count >= cmb_BAudioAutoChapter.SelectedIndex + 1 And 0 < ary_BAudioAutoChapter_value.Count And 0 <= cmb_BAudioAutoChapter.SelectedIndex Then
                    PostData = PostData & "&bAudioAutoChapter=" & ary_BAudioAutoChapter_value.Item(cmb_BAudioAutoChapter.SelectedIndex)
                End If
            End If
            If cmb_BDvdAutoChapter.Visible = True Then
                If ary_BDvdAutoChapter_value.Count >= cmb_BDvdAutoChapter.SelectedIndex + 1 And 0 < ary_BDvdAutoChapter_value.Count And 0 <= cmb_BDvdAutoChapter.SelectedIndex Then
                    PostData = PostData & "&bDvdAutoChapter=" & ary_BDvdAutoChapter_value.Item(cmb_BDvdAutoChapter.SelectedIndex)
                End If
            End If
        End If
        '機種切り分け
        If Me.cls_Config.RD_Model_EXT = False Then
            '録画後処理
            If ary_Auto_delete_value.Count >= cmb_Auto_delete.SelectedIndex + 1 And 0 < ary_Auto_delete_value.Count And 0 <= cmb_Auto_delete.SelectedIndex Then
                ' Post-recording handling, edge and chapter settings are sent only when
                ' RD_Model_EXT is False.
                PostData = PostData & "&auto_delete=" & ary_Auto_delete_value.Item(cmb_Auto_delete.SelectedIndex)
            End If
            '画像処理
            If ary_Edge_left_value.Count >= cmb_Edge_left.SelectedIndex + 1 And 0 < ary_Edge_left_value.Count And 0 <= cmb_Edge_left.SelectedIndex Then
                PostData = PostData & "&edge_left=" & ary_Edge_left_value.Item(cmb_Edge_left.SelectedIndex)
            End If
            'マジックチャプター
            If ary_MagicChapter_value.Count >= cmb_MagicChapter.SelectedIndex + 1 And 0 < ary_MagicChapter_value.Count And 0 <= cmb_MagicChapter.SelectedIndex Then
                PostData = PostData & "&MagicChapter=" & ary_MagicChapter_value.Item(cmb_MagicChapter.SelectedIndex)
            End If
            'CMチャプター
            If ary_CM_Chapter_value.Count >= cmb_CM_Chapter.SelectedIndex + 1 And 0 < ary_CM_Chapter_value.Count And 0 <= cmb_CM_Chapter.SelectedIndex Then
                PostData = PostData & "&CM_Chapter=" & ary_CM_Chapter_value.Item(cmb_CM_Chapter.SelectedIndex)
            End If
        End If
        ' dvdr, lVoice and bAutoChapter are sent for both model types.
        If ary_Dvdr_value.Count >= cmb_Dvdr.SelectedIndex + 1 And 0 < ary_Dvdr_value.Count And 0 <= cmb_Dvdr.SelectedIndex Then
            PostData = PostData & "&dvdr=" & ary_Dvdr_value.Item(cmb_Dvdr.SelectedIndex)
        End If
        If ary_LVoice_value.Count >= cmb_LVoice.SelectedIndex + 1 And 0 < ary_LVoice_value.Count And 0 <= cmb_LVoice.SelectedIndex Then
            PostData = PostData & "&lVoice=" & ary_LVoice_value.Item(cmb_LVoice.SelectedIndex)
        End If
        If ary_BAutoChapter_value.Count >= cmb_BAutoChapter.SelectedIndex + 1 And 0 < ary_BAutoChapter_value.Count And 0 <= cmb_BAutoChapter.SelectedIndex Then
            PostData = PostData & "&bAutoChapter=" & ary_BAutoChapter_value.Item(cmb_BAutoChapter.SelectedIndex)
        End If

        ' The channel selection is sent a second time as channel_no, with the same encoding and
        ' uppercasing as channel_list.
        If ary_Channel_list_value.Count >= cmb_Channel_list.SelectedIndex + 1 And 0 < ary_Channel_list_value.Count And 0 <= cmb_Channel_list.SelectedIndex Then
            PostData = PostData & "&channel_no=" & StrConv(System.Web.HttpUtility.UrlEncode(ary_Channel_list_value.Item(cmb_Channel_list.SelectedIndex)), VbStrConv.Uppercase)
        End If

        ' Fixed fields are added unchanged on every call, whatever the form's state.
        PostData = PostData & "&dtv_sid=0&dtv_nid=0&net_link=0&add_ch_text=&add_ch_value=&sport_ext_submit=5&title_link_submit=2"
        ' end_form=0 is always the final field of the body.
        PostData = PostData & "&end_form=0"

    End Sub

End Class
