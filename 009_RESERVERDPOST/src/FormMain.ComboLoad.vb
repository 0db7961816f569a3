Imports System.IO
Imports System.Text

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The recorder models, as ClassConfig.RD_Model numbers them (the models 0/1/2 of Get_RD).
    ''' </summary>
    Public Enum enum_RD_Model
        ''' <summary>
        ''' Load_Combo compares cls_Config.RD_Model against DBR_M190 (value 0) alone: 0 selects
        ''' Make_Channel1, and DBR_S150, DBR_S304N or any other number selects Make_Channel2.
        ''' </summary>
        DBR_M190 = 0
        DBR_S150 = 1
        DBR_S304N = 2
    End Enum

#Region " ■コンボボックス読込 "
    '**************************************************************************
    ' 機能　：Save_Comboが保存したファイルを読込み、コンボボックスに設定する
    ' 戻り値：なし
    ' 備　考：予約時設定(.setting)とチャンネル変換(.ChannelConvert)も読み込む
    '**************************************************************************
    Private Sub Load_Combo()

        ' Holds one raw line of the .Form file at a time while the read loop runs.
        Dim Temp As String = ""

        ' Any exception from reading, parsing or filling is caught below and only logged, so the
        ' combos filled before the failing step keep their items and the later steps are skipped.
        Try
            ' Each line of the .Form file is "ary_<Name>=v1,v2,...", as Save_Combo writes it. A
            ' list missing from the file comes back empty.
            Combo_Data.Clear()
            ' When ComboPath does not exist, Combo_Data stays empty after the Clear, and every
            ' lookup below runs against that empty table.
            If File.Exists(ComboPath) Then
                ' Code page 932 is Shift_JIS; the .ChannelConvert files are read with enc_jis
                ' instead.
                Using sr As StreamReader = New StreamReader(ComboPath, Encoding.GetEncoding(932))
                    Do Until sr.EndOfStream
                        Temp = sr.ReadLine
                        ' Lines without "=", such as blank lines, are skipped.
                        If InStr(Temp, "=") > 0 Then
                            ' The line is cut at the first "=" only, so "ary_Genre=a,b=c" gives
                            ' the key "ary_Genre" and the value "a,b=c". The key is not trimmed,
                            ' so a space before "=" makes a different name.
                            Combo_Data(Temp.Substring(0, Temp.IndexOf("="))) = Temp.Substring(Temp.IndexOf("=") + 1)
                        End If
                    Loop
                End Using
            End If

            ' These are the display texts. They are the only arrays passed to Make_ComboArray
            ' below.
            ary_Date1 = StringToArray(Combo_Data("ary_Date1"))
            ary_Enc_type = StringToArray(Combo_Data("ary_Enc_type"))
            ary_Broadcast = StringToArray(Combo_Data("ary_Broadcast"))
            ary_Channel_list = StringToArray(Combo_Data("ary_Channel_list"))
            ary_Genre = StringToArray(Combo_Data("ary_Genre"))
            ary_Rec_priority = StringToArray(Combo_Data("ary_Rec_priority"))
            ary_Auto_delete = StringToArray(Combo_Data("ary_Auto_delete"))
            ary_Disc = StringToArray(Combo_Data("ary_Disc"))
            ary_Folder = StringToArray(Combo_Data("ary_Folder"))
            ary_Vrate = StringToArray(Combo_Data("ary_Vrate"))
            ary_Vbitrate = StringToArray(Combo_Data("ary_Vbitrate"))
            ary_Amode = StringToArray(Combo_Data("ary_Amode"))
            ary_Aspect = StringToArray(Combo_Data("ary_Aspect"))
            ary_Dvdr = StringToArray(Combo_Data("ary_Dvdr"))
            ary_LVoice = StringToArray(Combo_Data("ary_LVoice"))
            ary_Edge_left = StringToArray(Combo_Data("ary_Edge_left"))
            ary_BAutoChapter = StringToArray(Combo_Data("ary_BAutoChapter"))
            ary_MagicChapter = StringToArray(Combo_Data("ary_MagicChapter"))
            ary_CM_Chapter = StringToArray(Combo_Data("ary_CM_Chapter"))
            ary_BVPerform = StringToArray(Combo_Data("ary_BVPerform"))
            ary_BAudioAutoChapter = StringToArray(Combo_Data("ary_BAudioAutoChapter"))
            ary_BDvdAutoChapter = StringToArray(Combo_Data("ary_BDvdAutoChapter"))

            ' The _value lists are stored alongside the display lists of the same name and are not
            ' put into any combo in this method.
            ary_Date1_value = StringToArray(Combo_Data("ary_Date1_value"))
            ary_Enc_type_value = StringToArray(Combo_Data("ary_Enc_type_value"))
            ary_Broadcast_value = StringToArray(Combo_Data("ary_Broadcast_value"))
            ary_Channel_list_value = StringToArray(Combo_Data("ary_Channel_list_value"))
            ary_Genre_value = StringToArray(Combo_Data("ary_Genre_value"))
            ary_Rec_priority_value = StringToArray(Combo_Data("ary_Rec_priority_value"))
            ary_Auto_delete_value = StringToArray(Combo_Data("ary_Auto_delete_value"))
            ary_Disc_value = StringToArray(Combo_Data("ary_Disc_value"))
            ary_Folder_value = StringToArray(Combo_Data("ary_Folder_value"))
            ary_Vrate_value = StringToArray(Combo_Data("ary_Vrate_value"))
            ary_Vbitrate_value = StringToArray(Combo_Data("ary_Vbitrate_value"))
            ary_Amode_value = StringToArray(Combo_Data("ary_Amode_value"))
            ary_Aspect_value = StringToArray(Combo_Data("ary_Aspect_value"))
            ary_Dvdr_value = StringToArray(Combo_Data("ary_Dvdr_value"))
            ary_LVoice_value = StringToArray(Combo_Data("ary_LVoice_value"))
            ary_Edge_left_value = StringToArray(Combo_Data("ary_Edge_left_value"))
            ary_BAutoChapter_value = StringToArray(Combo_Data("ary_BAutoChapter_value"))
            ary_MagicChapter_value = StringToArray(Combo_Data("ary_MagicChapter_value"))
            ary_CM_Chapter_value = StringToArray(Combo_Data("ary_CM_Chapter_value"))
            ary_BVPerform_value = StringToArray(Combo_Data("ary_BVPerform_value"))
            ary_BAudioAutoChapter_value = StringToArray(Combo_Data("ary_BAudioAutoChapter_value"))
            ary_BDvdAutoChapter_value = StringToArray(Combo_Data("ary_BDvdAutoChapter_value"))

            ' These per-band channel text and value lists are only stored here. No combo is filled
            ' from them in this method.
            ary_uva_ch_text = StringToArray(Combo_Data("ary_uva_ch_text"))
            ary_uva_ch_value = StringToArray(Combo_Data("ary_uva_ch_value"))
            ary_bsa_ch_text = StringToArray(Combo_Data("ary_bsa_ch_text"))
            ary_bsa_ch_value = StringToArray(Combo_Data("ary_bsa_ch_value"))
            ary_uvd_ch_text = StringToArray(Combo_Data("ary_uvd_ch_text"))
            ary_uvd_ch_value = StringToArray(Combo_Data("ary_uvd_ch_value"))
            ary_bsd_ch_text = StringToArray(Combo_Data("ary_bsd_ch_text"))
            ary_bsd_ch_value = StringToArray(Combo_Data("ary_bsd_ch_value"))
            ary_csd_ch_text = StringToArray(Combo_Data("ary_csd_ch_text"))
            ary_csd_ch_value = StringToArray(Combo_Data("ary_csd_ch_value"))
            ary_l1_ch_text = StringToArray(Combo_Data("ary_l1_ch_text"))
            ary_l1_ch_value = StringToArray(Combo_Data("ary_l1_ch_value"))
            ary_l2_ch_text = StringToArray(Combo_Data("ary_l2_ch_text"))
            ary_l2_ch_value = StringToArray(Combo_Data("ary_l2_ch_value"))
            ary_l3_ch_text = StringToArray(Combo_Data("ary_l3_ch_text"))
            ary_l3_ch_value = StringToArray(Combo_Data("ary_l3_ch_value"))

            ' The channel list goes in before the broadcast, whose change rebuilds it for the band,
            ' and encoding and quality go in last, so that their handlers see the other combos.
            Make_ComboArray(cmb_Date1, ary_Date1)
            ' Filling cmb_Date1 checks the weekly button; a programme is reserved for its date.
            rbo_Date.Checked = True
            ' These combos have no ordering need among themselves. The existing comment on order
            ' applies only to channel list, broadcast, encoding and quality.
            Make_ComboArray(cmb_Genre, ary_Genre)
            Make_ComboArray(cmb_Rec_priority, ary_Rec_priority)
            Make_ComboArray(cmb_Auto_delete, ary_Auto_delete)
            Make_ComboArray(cmb_Disc, ary_Disc)
            Make_ComboArray(cmb_Folder, ary_Folder)
            Make_ComboArray(cmb_Vbitrate, ary_Vbitrate)
            Make_ComboArray(cmb_Amode, ary_Amode)
            Make_ComboArray(cmb_Aspect, ary_Aspect)
            Make_ComboArray(cmb_Dvdr, ary_Dvdr)
            Make_ComboArray(cmb_LVoice, ary_LVoice)
            Make_ComboArray(cmb_Edge_left, ary_Edge_left)
            Make_ComboArray(cmb_BAutoChapter, ary_BAutoChapter)
            Make_ComboArray(cmb_MagicChapter, ary_MagicChapter)
            Make_ComboArray(cmb_CM_Chapter, ary_CM_Chapter)
            Make_ComboArray(cmb_BVPerform, ary_BVPerform)
            Make_ComboArray(cmb_BAudioAutoChapter, ary_BAudioAutoChapter)
            Make_ComboArray(cmb_BDvdAutoChapter, ary_BDvdAutoChapter)
            Make_ComboArray(cmb_Channel_list, ary_Channel_list)
            Make_ComboArray(cmb_Broadcast, ary_Broadcast)
            Make_ComboArray(cmb_Enc_type, ary_Enc_type)
            Make_ComboArray(cmb_Vrate, ary_Vrate)

            '予約時設定の読込
            dv_Setting = Read_dv_Setting()
            ' The combo is cleared first, so calling Load_Combo again does not duplicate the
            ' setting names.
            cmb_Setting.Items.Clear()
            ' With no rows, cmb_Setting stays empty.
            If dv_Setting.Count > 0 Then
                For i As Integer = 0 To dv_Setting.Count - 1
                    ' Rows whose SET_NAME is blank or whitespace are skipped. Item indexes
                    ' therefore need not match row indexes: rows "A", "", "B" give the items A and
                    ' B, with B at item 1 but row 2.
                    If dv_Setting(i)("SET_NAME").ToString.Trim <> "" Then
                        ' The stored SET_NAME value is added as it is, untrimmed.
                        cmb_Setting.Items.Add(dv_Setting(i)("SET_NAME"))
                    End If
                Next
            End If

            ' Channel_Data: this plug-in's own file, "channel number=recorder's channel name".
            ' Channel_Get_RD_Data: the linked get_rec plug-in's file, "recorder's channel
            ' name=channel code".
            Read_ChannelConvert(ClassMain.GetAssmblyDirecrtory() & "\" & Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".ChannelConvert", Channel_Data)
            ' The file name comes from cls_Config.RD_Config, so the configured recorder decides
            ' which get_rec table is loaded into Channel_Get_RD_Data.
            Read_ChannelConvert(ClassMain.Get_UpDir_Path(ClassMain.GetAssmblyDirecrtory()) & "\plugin\get_rec\" & cls_Config.RD_Config & ".ChannelConvert", Channel_Get_RD_Data)

            '番組のチャンネルを選択
            If cls_Config.RD_Model = enum_RD_Model.DBR_M190 Then
                ' Runs only after both channel tables and all combos above are loaded, so it can
                ' read them.
                Make_Channel1()
            Else
                Make_Channel2()
            End If
        Catch ex As Exception
            ' Only the exception message is written, tagged "Load_Combo"; the method then returns
            ' normally to its caller.
            Call ClassMain.Write_Error("Load_Combo", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Reads "key=value" lines into hash_Data; the first line for a key wins, and a missing file
    ''' leaves the table empty.
    ''' </summary>
    Private Sub Read_ChannelConvert(ByVal FilePath As String, ByVal hash_Data As Hashtable)

        ' Holds the current line of the .ChannelConvert file.
        Dim Temp As String = ""

        ' The caller's table is cleared and refilled in place rather than replaced, so the passed
        ' Hashtable must already exist, and a missing file leaves it empty instead of stale.
        hash_Data.Clear()
        If File.Exists(FilePath) Then
            ' The encoding here is enc_jis, not the code page 932 used for the .Form file.
            Using sr As StreamReader = New StreamReader(FilePath, enc_jis)
                Do Until sr.EndOfStream
                    Temp = sr.ReadLine
                    ' A Hashtable returns Nothing for an absent key. This check therefore lets Add
                    ' run only for new keys. Without it, a repeated key would make Add throw,
                    ' ending the read and sending Load_Combo to its Catch.
                    If InStr(Temp, "=") > 0 AndAlso hash_Data(Temp.Split("="c)(0).Trim) Is Nothing Then
                        ' The line is split on every "=", and only the first two parts are kept,
                        ' both trimmed: " 101 = X1 " stores "101" to "X1", while "101=X1=Y" keeps
                        ' only "X1".
                        hash_Data.Add(Temp.Split("="c)(0).Trim, Temp.Split("="c)(1).Trim)
                    End If
                Loop
            End Using
        End If

    End Sub

#End Region

End Class
