' Manages the reorderable lists on a settings form: a bound list of user channels and four checked
' lists of plugin executables, one per plugin kind. Each plugin list is built in two passes, first
' the names saved in a comma-separated setting, then the other .exe files in that kind's folder.
' Each list item has matching entries at the same index in a file-name array and a description
' array. Selecting an item shows its description. The up and down buttons swap two neighbouring
' entries, then rebuild the list and both arrays from the new order.
Imports System.IO
Partial Public Class FormConfig
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm


    '取得系
    '起動系


    '取得系
    '起動系

    Private Sub btn_ChannelDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_ChannelDown.Click
        Dim newary As New ArrayList 'listboxは直接移動はできないようなのでarraylistに登録しなおす
        Dim idx As Integer = 0 '選択位置を記録

        Try
            idx = lib_UserChannel.SelectedIndex '選択位置を記録

            ' Moving down needs a following item, so idx -1 (nothing selected) and the last index
            ' both do nothing. Example with four channels and idx 1: the loop yields items 0, 2,
            ' 1, 3, and the cursor then goes to position 2.
            If idx >= 0 And idx < ary_ChannelList.Count - 1 Then


                'データの入れ替え作業
                For i As Integer = 0 To ary_ChannelList.Count - 1
                    ' Only positions idx and idx+1 trade places; every other entry is copied at
                    ' its own index, so the count never changes.
                    If i = idx Then 'selected>down
                        newary.Add(ary_ChannelList.Item(i + 1))
                    ElseIf i = idx + 1 Then 'down>selected
                        newary.Add(ary_ChannelList.Item(i - 1))
                    Else
                        newary.Add(ary_ChannelList.Item(i))
                    End If

                Next i


                ary_ChannelList = newary 'データを更新


                ' Clearing the binding drops the old list before the new one is attached. The
                ' display and value members are then set again, so each item shows its Display
                ' property and yields its Value.
                lib_UserChannel.DataSource = Nothing
                lib_UserChannel.DataSource = ary_ChannelList
                lib_UserChannel.DisplayMember = "Display" 'ダミーではない指定が必要
                lib_UserChannel.ValueMember = "Value"

                ' Set only when a swap actually happened, so a click with nothing to move leaves
                ' the flag as it was.
                flg_Config_Change = True

                ' Rebinding moves the selection, so it is put back on the moved item at its new
                ' position.
                lib_UserChannel.SelectedIndex = idx + 1 'カーソルを戻す

            End If

        Catch ex As Exception
            ' Any failure is passed to Write_Error with the handler name instead of propagating to
            ' the caller.
            Write_Error("btn_ChannelDown_Click", ex.Message)
        End Try
    End Sub
#Region "アドオンフォルダをぶっこみ(主に拡張DLLガイド表示用)-------------------------------------------------------------------"
    '#Region無効化を入れているのはVB側の問題なのかきっちりと数回繰り返してビルドしないとエラーを吐く

    Private Sub Get_GetEpgPlugin()

        ' Fills clb_GetEpg and the GetEpg_Path and GetEpg_Desctiption arrays in two passes. The
        ' counter below is the shared index into the list and both arrays. Because the list is
        ' never cleared here, it must be empty when this runs.
        Dim path_array As Array 'スプリット医
        Dim stp_array As New ArrayList 'すでにList_Pluginにそんざいしているパス
        Dim stp_file As System.Diagnostics.FileVersionInfo = Nothing

        Dim flg_File_Insert As Integer = 0 '存在しているファイル（拡張dll)の数をカウント

        ' Runs before the Try, so an error reading the folder leaves the method without reaching
        ' Write_Error. GetFiles returns paths that start with Path_Plugin_Getepg as given, and the
        ' later string comparison relies on that.
        Dim List_Plugin_all() As String = Directory.GetFiles(Path_Plugin_Getepg, "*.exe") 'すでに登録されているプラグインのパスリスト
        Dim str_Sprit As String = ""
        Dim flg_Exist As Object = False 'すでにList_Pluginにそんざいしているか
        Try

            If cls_Config.Plugin_GetEpg <> "" Then

                ' The setting holds bare file names, each appended directly to Path_Plugin_Getepg,
                ' so that folder string has to end with a separator. Names whose files are missing
                ' are skipped without taking an index, and a name listed twice is added twice.
                path_array = cls_Config.Plugin_GetEpg.Split(",") '一度分割
                For Each str_Sprit In path_array   '複数設定されている場合に対応
                    If File.Exists(Path_Plugin_Getepg & str_Sprit) = True Then '存在しない場合で飛ばす
                        'データの登録
                        ReDim Preserve GetEpg_Path(flg_File_Insert)
                        ReDim Preserve GetEpg_Desctiption(flg_File_Insert)
                        ' The file's version-info Comments field becomes the description shown
                        ' when the item is selected.
                        stp_file = FileVersionInfo.GetVersionInfo(Path_Plugin_Getepg & str_Sprit)
                        clb_GetEpg.Items.Add(Get_MenuName(Path_Plugin_Getepg & str_Sprit, True))

                        ' Uses the counter as the item index, which only points at the item just
                        ' added when the list started empty.
                        clb_GetEpg.SetItemChecked(flg_File_Insert, True)

                        GetEpg_Path(flg_File_Insert) = Path.GetFileName(Path_Plugin_Getepg & str_Sprit) '格納処理
                        GetEpg_Desctiption(flg_File_Insert) = stp_file.Comments

                        ' Advanced only after the list item and both array slots are written,
                        ' keeping all three the same length.
                        flg_File_Insert = flg_File_Insert + 1

                    End If
                Next str_Sprit
            End If

            'すでに登録された物も含めて追加
            stp_array.AddRange(List_Plugin_all)

            'すでに表示されているプラグインは飛ばす
            For Each str_Sprit In stp_array

                ' Reset for each folder file, then set if the file's full path equals the folder
                ' plus any configured name, compared as an exact string.
                flg_Exist = False
                If cls_Config.Plugin_GetEpg <> "" Then
                    path_array = cls_Config.Plugin_GetEpg.Split(",") '一度分割

                    For Each str_Sprit2 As String In path_array   '複数設定されている場合に対応
                        ' Example: with config "a.exe,b.exe", b.exe missing, and a folder holding
                        ' a.exe and c.exe, the first pass adds a.exe checked at index 0. The
                        ' second pass skips a.exe and adds c.exe unchecked at index 1, and b.exe
                        ' never appears.
                        If Path_Plugin_Getepg & str_Sprit2 = str_Sprit Then
                            flg_Exist = True '別パスで登録されていたらパス
                        End If
                    Next str_Sprit2
                End If

                ' Folder-only entries are added unchecked, unlike configured ones. The stored path
                ' is cut to the file name, so both passes store the same form.
                If flg_Exist = False Then '新規追加
                    'データの登録
                    ReDim Preserve GetEpg_Path(flg_File_Insert)
                    ReDim Preserve GetEpg_Desctiption(flg_File_Insert)
                    stp_file = FileVersionInfo.GetVersionInfo(str_Sprit)
                    clb_GetEpg.Items.Add(Get_MenuName(str_Sprit, True))

                    GetEpg_Path(flg_File_Insert) = Path.GetFileName(str_Sprit) '格納処理
                    GetEpg_Desctiption(flg_File_Insert) = stp_file.Comments

                    flg_File_Insert = flg_File_Insert + 1
                End If
            Next str_Sprit

            'データ格納完了

        Catch ex As Exception
            ' Errors inside the Try are reported with the method name, and whatever was already
            ' added stays in the list and arrays.
            Write_Error("Get_GetEpgPlugin", ex.Message)
        End Try
    End Sub

#End Region
    Private Sub clb_GetEpg_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles clb_GetEpg.SelectedIndexChanged
        ' The description array shares the list's indexes because both were filled with the same
        ' counter.
        txt_GetEpg.Text = GetEpg_Desctiption(clb_GetEpg.SelectedIndex)
    End Sub

#Region "アドオンフォルダをぶっこみ(主に拡張DLLガイド表示用)-------------------------------------------------------------------"
    '#Region無効化を入れているのはVB側の問題なのかきっちりと数回繰り返してビルドしないとエラーを吐く

    Private Sub Get_GetRecPlugin()

        ' Same two-pass fill as Get_GetEpgPlugin, applied to Plugin_GetRec, Path_Plugin_Getrec,
        ' clb_GetRec and the GetRec_Path and GetRec_Desctiption arrays. The same empty-list and
        ' trailing-separator preconditions apply.
        Dim path_array As Array 'スプリット医
        Dim stp_array As New ArrayList 'すでにList_Pluginにそんざいしているパス
        Dim stp_file As System.Diagnostics.FileVersionInfo = Nothing

        Dim flg_File_Insert As Integer = 0 '存在しているファイル（拡張dll)の数をカウント

        Dim List_Plugin_all() As String = Directory.GetFiles(Path_Plugin_Getrec, "*.exe") 'すでに登録されているプラグインのパスリスト
        Dim str_Sprit As String = ""
        Dim flg_Exist As Object = False 'すでにList_Pluginにそんざいしているか
        Try

            If cls_Config.Plugin_GetRec <> "" Then

                path_array = cls_Config.Plugin_GetRec.Split(",") '一度分割
                For Each str_Sprit In path_array   '複数設定されている場合に対応
                    ' A configured name whose file is missing gets no item and no index, so later
                    ' entries shift down to close the gap.
                    If File.Exists(Path_Plugin_Getrec & str_Sprit) = True Then '存在しない場合で飛ばす
                        'データの登録
                        ReDim Preserve GetRec_Path(flg_File_Insert)
                        ReDim Preserve GetRec_Desctiption(flg_File_Insert)
                        stp_file = FileVersionInfo.GetVersionInfo(Path_Plugin_Getrec & str_Sprit)
                        clb_GetRec.Items.Add(Get_MenuName(Path_Plugin_Getrec & str_Sprit, True))
                        ' Configured entries start checked; entries found only in the folder are
                        ' added unchecked below.
                        clb_GetRec.SetItemChecked(flg_File_Insert, True)

                        GetRec_Path(flg_File_Insert) = Path.GetFileName(Path_Plugin_Getrec & str_Sprit) '格納処理
                        GetRec_Desctiption(flg_File_Insert) = stp_file.Comments

                        flg_File_Insert = flg_File_Insert + 1
                    End If
                Next str_Sprit
            End If

            'すでに登録された物も含めて追加
            stp_array.AddRange(List_Plugin_all)

            'すでに表示されているプラグインは飛ばす
            For Each str_Sprit In stp_array

                flg_Exist = False
                If cls_Config.Plugin_GetRec <> "" Then
                    path_array = cls_Config.Plugin_GetRec.Split(",") '一度分割

                    For Each str_Sprit2 As String In path_array   '複数設定されている場合に対応
                        ' Exact string match of the folder plus the configured name against the
                        ' full path returned by GetFiles.
                        If Path_Plugin_Getrec & str_Sprit2 = str_Sprit Then
                            flg_Exist = True '別パスで登録されていたらパス
                        End If
                    Next str_Sprit2
                End If

                If flg_Exist = False Then '新規追加
                    'データの登録
                    ReDim Preserve GetRec_Path(flg_File_Insert)
                    ReDim Preserve GetRec_Desctiption(flg_File_Insert)
                    ' Here the path comes straight from GetFiles, so no prefix is added before
                    ' reading version info.
                    stp_file = FileVersionInfo.GetVersionInfo(str_Sprit)
                    clb_GetRec.Items.Add(Get_MenuName(str_Sprit, True))

                    GetRec_Path(flg_File_Insert) = Path.GetFileName(str_Sprit) '格納処理
                    GetRec_Desctiption(flg_File_Insert) = stp_file.Comments

                    flg_File_Insert = flg_File_Insert + 1
                End If
            Next str_Sprit

            'データ格納完了

        Catch ex As Exception
            Write_Error("Get_GetRecPlugin", ex.Message)
        End Try
    End Sub

#End Region
    '取得ボタングループ
    '選択確認
    Private Sub clb_GetRec_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles clb_GetRec.SelectedIndexChanged
        ' Indexes into the description array filled alongside clb_GetRec by Get_GetRecPlugin.
        txt_GetRec.Text = GetRec_Desctiption(clb_GetRec.SelectedIndex)
    End Sub

#Region "アドオンフォルダをぶっこみ(主に拡張DLLガイド表示用)-------------------------------------------------------------------"
    '#Region無効化を入れているのはVB側の問題なのかきっちりと数回繰り返してビルドしないとエラーを吐く

    Private Sub Get_ActEpgPlugin()

        ' Same two-pass fill for the ActEpg kind: configured names from Plugin_ActEpg first,
        ' checked and in setting order, then the other .exe files in Path_Plugin_ActEpg,
        ' unchecked.
        Dim path_array As Array 'スプリット医
        Dim stp_array As New ArrayList 'すでにList_Pluginにそんざいしているパス
        Dim stp_file As System.Diagnostics.FileVersionInfo = Nothing

        Dim flg_File_Insert As Integer = 0 '存在しているファイル（拡張dll)の数をカウント

        Dim List_Plugin_all() As String = Directory.GetFiles(Path_Plugin_ActEpg, "*.exe") 'すでに登録されているプラグインのパスリスト
        Dim str_Sprit As String = ""
        Dim flg_Exist As Object = False 'すでにList_Pluginにそんざいしているか
        Try

            If cls_Config.Plugin_ActEpg <> "" Then

                path_array = cls_Config.Plugin_ActEpg.Split(",") '一度分割
                For Each str_Sprit In path_array   '複数設定されている場合に対応
                    ' Missing configured files take no index, keeping clb_ActEpg, ActEpg_Path and
                    ' ActEpg_Desctiption aligned.
                    If File.Exists(Path_Plugin_ActEpg & str_Sprit) = True Then '存在しない場合で飛ばす
                        'データの登録
                        ReDim Preserve ActEpg_Path(flg_File_Insert)
                        ReDim Preserve ActEpg_Desctiption(flg_File_Insert)
                        stp_file = FileVersionInfo.GetVersionInfo(Path_Plugin_ActEpg & str_Sprit)
                        clb_ActEpg.Items.Add(Get_MenuName(Path_Plugin_ActEpg & str_Sprit, True))

                        clb_ActEpg.SetItemChecked(flg_File_Insert, True)

                        ActEpg_Path(flg_File_Insert) = Path.GetFileName(Path_Plugin_ActEpg & str_Sprit) '格納処理
                        ActEpg_Desctiption(flg_File_Insert) = stp_file.Comments

                        flg_File_Insert = flg_File_Insert + 1
                    End If
                Next str_Sprit
            End If

            'すでに登録された物も含めて追加
            stp_array.AddRange(List_Plugin_all)

            'すでに表示されているプラグインは飛ばす
            For Each str_Sprit In stp_array

                flg_Exist = False
                If cls_Config.Plugin_ActEpg <> "" Then
                    path_array = cls_Config.Plugin_ActEpg.Split(",") '一度分割

                    For Each str_Sprit2 As String In path_array   '複数設定されている場合に対応
                        ' A folder file named in the setting was already added by the first pass,
                        ' so it is skipped here to avoid a duplicate.
                        If Path_Plugin_ActEpg & str_Sprit2 = str_Sprit Then
                            flg_Exist = True '別パスで登録されていたらパス
                        End If
                    Next str_Sprit2
                End If

                If flg_Exist = False Then '新規追加
                    'データの登録
                    ReDim Preserve ActEpg_Path(flg_File_Insert)
                    ReDim Preserve ActEpg_Desctiption(flg_File_Insert)
                    stp_file = FileVersionInfo.GetVersionInfo(str_Sprit)
                    clb_ActEpg.Items.Add(Get_MenuName(str_Sprit, True))

                    ActEpg_Path(flg_File_Insert) = Path.GetFileName(str_Sprit) '格納処理
                    ActEpg_Desctiption(flg_File_Insert) = stp_file.Comments

                    flg_File_Insert = flg_File_Insert + 1
                End If
            Next str_Sprit

            'データ格納完了

        Catch ex As Exception
            Write_Error("Get_ActEpgPlugin", ex.Message)
        End Try
    End Sub

#End Region
    Private Sub clb_ActEpg_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles clb_ActEpg.SelectedIndexChanged
        ' Relies on ActEpg_Desctiption sharing clb_ActEpg's indexes.
        txt_ActEpg.Text = ActEpg_Desctiption(clb_ActEpg.SelectedIndex)
    End Sub

#Region "アドオンフォルダをぶっこみ(主に拡張DLLガイド表示用)-------------------------------------------------------------------"
    '#Region無効化を入れているのはVB側の問題なのかきっちりと数回繰り返してビルドしないとエラーを吐く

    Private Sub Get_ActRecPlugin()

        ' Same two-pass fill for the ActRec kind, using Plugin_ActRec, Path_Plugin_ActRec,
        ' clb_ActRec and the ActRec arrays, with the same preconditions.
        Dim path_array As Array 'スプリット医
        Dim stp_array As New ArrayList 'すでにList_Pluginにそんざいしているパス
        Dim stp_file As System.Diagnostics.FileVersionInfo = Nothing

        Dim flg_File_Insert As Integer = 0 '存在しているファイル（拡張dll)の数をカウント

        Dim List_Plugin_all() As String = Directory.GetFiles(Path_Plugin_ActRec, "*.exe") 'すでに登録されているプラグインのパスリスト
        Dim str_Sprit As String = ""
        Dim flg_Exist As Object = False 'すでにList_Pluginにそんざいしているか
        Try

            If cls_Config.Plugin_ActRec <> "" Then

                path_array = cls_Config.Plugin_ActRec.Split(",") '一度分割
                For Each str_Sprit In path_array   '複数設定されている場合に対応
                    If File.Exists(Path_Plugin_ActRec & str_Sprit) = True Then '存在しない場合で飛ばす
                        'データの登録
                        ReDim Preserve ActRec_Path(flg_File_Insert)
                        ReDim Preserve ActRec_Desctiption(flg_File_Insert)
                        stp_file = FileVersionInfo.GetVersionInfo(Path_Plugin_ActRec & str_Sprit)
                        clb_ActRec.Items.Add(Get_MenuName(Path_Plugin_ActRec & str_Sprit, True))
                        ' Configured ActRec entries start checked, in the order they appear in the
                        ' setting.
                        clb_ActRec.SetItemChecked(flg_File_Insert, True)

                        ActRec_Path(flg_File_Insert) = Path.GetFileName(Path_Plugin_ActRec & str_Sprit) '格納処理
                        ActRec_Desctiption(flg_File_Insert) = stp_file.Comments

                        flg_File_Insert = flg_File_Insert + 1
                    End If
                Next str_Sprit
            End If

            'すでに登録された物も含めて追加
            stp_array.AddRange(List_Plugin_all)

            'すでに表示されているプラグインは飛ばす
            For Each str_Sprit In stp_array

                flg_Exist = False
                If cls_Config.Plugin_ActRec <> "" Then
                    path_array = cls_Config.Plugin_ActRec.Split(",") '一度分割

                    For Each str_Sprit2 As String In path_array   '複数設定されている場合に対応
                        ' Exact string comparison against the path GetFiles produced for the
                        ' folder as given.
                        If Path_Plugin_ActRec & str_Sprit2 = str_Sprit Then
                            flg_Exist = True '別パスで登録されていたらパス
                        End If
                    Next str_Sprit2
                End If

                If flg_Exist = False Then '新規追加
                    'データの登録
                    ReDim Preserve ActRec_Path(flg_File_Insert)
                    ReDim Preserve ActRec_Desctiption(flg_File_Insert)
                    stp_file = FileVersionInfo.GetVersionInfo(str_Sprit)
                    clb_ActRec.Items.Add(Get_MenuName(str_Sprit, True))

                    ActRec_Path(flg_File_Insert) = Path.GetFileName(str_Sprit) '格納処理
                    ActRec_Desctiption(flg_File_Insert) = stp_file.Comments

                    flg_File_Insert = flg_File_Insert + 1
                End If
            Next str_Sprit

            'データ格納完了

        Catch ex As Exception
            Write_Error("Get_ActRecPlugin", ex.Message)
        End Try
    End Sub

#End Region
    '取得ボタングループ
    '選択確認
    Private Sub clb_ActRec_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles clb_ActRec.SelectedIndexChanged
        ' Reads the description stored at the same index by Get_ActRecPlugin.
        txt_ActRec.Text = ActRec_Desctiption(clb_ActRec.SelectedIndex)
    End Sub
    '↑↑下へボタングループ
    Private Sub btn_GetEpgUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_GetEpgUp.Click
        ' Moves the selected GetEpg plugin up one place by swapping it with its predecessor in a
        ' copy of GetEpg_Path. It then rebuilds clb_GetEpg and both arrays from that copy.
        ' Example: paths a, b, c with index 2 become a, c, b.
        Dim Stp_Array1 As New ArrayList 'すでにList_Pluginにそんざいしているパス
        Dim Stp_Array2 As New ArrayList 'すでにList_Pluginにそんざいしているパス

        Dim Index As Integer = 0
        Dim Stp_file As System.Diagnostics.FileVersionInfo = Nothing
        Try
            'arraylistを作ってクリック位置を変える・・・
            For i_cnt = 0 To GetEpg_Path.Length - 1
                Stp_Array1.Add(GetEpg_Path(i_cnt))
            Next i_cnt
            Index = clb_GetEpg.SelectedIndex 'たどる

            '上界
            If Index >= 1 Then
                ' Index 0 has nothing above it and -1 means no selection, so both leave everything
                ' untouched.
                For i_cnt = 0 To Stp_Array1.Count - 1
                    If i_cnt = Index - 1 Then
                        Stp_Array2.Add(Stp_Array1(i_cnt + 1))
                    ElseIf i_cnt = Index Then
                        Stp_Array2.Add(Stp_Array1(i_cnt - 1))
                    Else
                        Stp_Array2.Add(Stp_Array1(i_cnt))
                    End If
                Next i_cnt


                '2回目reset
                clb_GetEpg.Items.Clear()
                ' The list is cleared and refilled, so every item ends up checked whatever its
                ' earlier state, and the selection is not set again here.
                For i_cnt = 0 To Stp_Array2.Count - 1
                    'データの登録
                    ReDim Preserve GetEpg_Path(i_cnt)
                    ' Resizing to i_cnt on each step leaves both arrays exactly as long as the
                    ' rebuilt list when the loop ends.
                    ReDim Preserve GetEpg_Desctiption(i_cnt)
                    ' Stored entries are bare file names, so the folder is prefixed again. A file
                    ' that no longer exists gets an empty description instead of a version lookup.
                    Stp_file = If(File.Exists(Path_Plugin_Getepg & Stp_Array2(i_cnt)), FileVersionInfo.GetVersionInfo(Path_Plugin_Getepg & Stp_Array2(i_cnt)), Nothing)

                    clb_GetEpg.Items.Add(Get_MenuName(Path_Plugin_Getepg & Stp_Array2(i_cnt), True))

                    clb_GetEpg.SetItemChecked(i_cnt, True)

                    ' Path.GetFileName strips the folder again, so the stored form matches what
                    ' Get_GetEpgPlugin wrote.
                    GetEpg_Path(i_cnt) = Path.GetFileName(Path_Plugin_Getepg & Stp_Array2(i_cnt)) '格納処理
                    GetEpg_Desctiption(i_cnt) = If(Stp_file Is Nothing, "", Stp_file.Comments)
                Next i_cnt
            End If
        Catch ex As Exception
            Write_Error("btn_GetEpgUp_Click", ex.Message)
        End Try
    End Sub

    Private Sub btn_GetEpgDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_GetEpgDown.Click
        ' Mirror of the up handler that swaps the selected entry with the one after it. Example:
        ' a, b, c with index 0 become b, a, c.
        Dim Stp_Array1 As New ArrayList 'すでにList_Pluginにそんざいしているパス
        Dim Stp_Array2 As New ArrayList 'すでにList_Pluginにそんざいしているパス

        Dim Index As Integer = 0
        Dim Stp_file As System.Diagnostics.FileVersionInfo = Nothing
        Try
            'arraylistを作ってクリック位置を変える・・・
            For i_cnt = 0 To GetEpg_Path.Length - 1
                Stp_Array1.Add(GetEpg_Path(i_cnt))
            Next i_cnt
            Index = clb_GetEpg.SelectedIndex 'たどる

            '下界
            If Index >= 0 And Index < Stp_Array1.Count - 1 Then
                ' The guard above requires a following item, so the last index and -1 change
                ' nothing.
                For i_cnt = 0 To Stp_Array1.Count - 1
                    If i_cnt = Index Then 'selected>down
                        Stp_Array2.Add(Stp_Array1(i_cnt + 1))
                    ElseIf i_cnt = Index + 1 Then 'down>selected
                        Stp_Array2.Add(Stp_Array1(i_cnt - 1))
                    Else
                        Stp_Array2.Add(Stp_Array1(i_cnt))
                    End If
                Next i_cnt

                '2回目reset
                clb_GetEpg.Items.Clear()
                ' Rebuilt as in the up handler: all items are checked and descriptions are read
                ' afresh from each file.
                For i_cnt = 0 To Stp_Array2.Count - 1
                    'データの登録
                    ReDim Preserve GetEpg_Path(i_cnt)
                    ReDim Preserve GetEpg_Desctiption(i_cnt)
                    Stp_file = If(File.Exists(Path_Plugin_Getepg & Stp_Array2(i_cnt)), FileVersionInfo.GetVersionInfo(Path_Plugin_Getepg & Stp_Array2(i_cnt)), Nothing)

                    clb_GetEpg.Items.Add(Get_MenuName(Path_Plugin_Getepg & Stp_Array2(i_cnt), True))
                    clb_GetEpg.SetItemChecked(i_cnt, True)
                    GetEpg_Path(i_cnt) = Path.GetFileName(Path_Plugin_Getepg & Stp_Array2(i_cnt)) '格納処理
                    GetEpg_Desctiption(i_cnt) = If(Stp_file Is Nothing, "", Stp_file.Comments)
                Next i_cnt
            End If
        Catch ex As Exception
            Write_Error("btn_GetEpgDown_Click", ex.Message)
        End Try
    End Sub

    '↑↑下へボタングループ
    Private Sub btn_ActEpgUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_ActEpgUp.Click
        ' Same swap-and-rebuild as btn_GetEpgUp_Click, working on ActEpg_Path, clb_ActEpg and
        ' Path_Plugin_ActEpg.
        Dim Stp_Array1 As New ArrayList 'すでにList_Pluginにそんざいしているパス
        Dim Stp_Array2 As New ArrayList 'すでにList_Pluginにそんざいしているパス

        Dim Index As Integer = 0
        Dim Stp_file As System.Diagnostics.FileVersionInfo = Nothing
        Try
            'arraylistを作ってクリック位置を変える・・・
            For i_cnt = 0 To ActEpg_Path.Length - 1
                Stp_Array1.Add(ActEpg_Path(i_cnt))
            Next i_cnt
            Index = clb_ActEpg.SelectedIndex 'たどる

            '上界
            If Index >= 1 Then
                For i_cnt = 0 To Stp_Array1.Count - 1
                    If i_cnt = Index - 1 Then
                        Stp_Array2.Add(Stp_Array1(i_cnt + 1))
                    ElseIf i_cnt = Index Then
                        Stp_Array2.Add(Stp_Array1(i_cnt - 1))
                    Else
                        Stp_Array2.Add(Stp_Array1(i_cnt))
                    End If
                Next i_cnt


                '2回目reset
                clb_ActEpg.Items.Clear()
                ' All rebuilt entries are checked, so a folder-only plugin that was unchecked
                ' becomes checked once any move happens.
                For i_cnt = 0 To Stp_Array2.Count - 1
                    'データの登録
                    ReDim Preserve ActEpg_Path(i_cnt)
                    ReDim Preserve ActEpg_Desctiption(i_cnt)
                    ' A missing file yields Nothing here, which the description step below turns
                    ' into an empty string.
                    Stp_file = If(File.Exists(Path_Plugin_ActEpg & Stp_Array2(i_cnt)), FileVersionInfo.GetVersionInfo(Path_Plugin_ActEpg & Stp_Array2(i_cnt)), Nothing)

                    clb_ActEpg.Items.Add(Get_MenuName(Path_Plugin_ActEpg & Stp_Array2(i_cnt), True))

                    clb_ActEpg.SetItemChecked(i_cnt, True)

                    ActEpg_Path(i_cnt) = Path.GetFileName(Path_Plugin_ActEpg & Stp_Array2(i_cnt)) '格納処理
                    ActEpg_Desctiption(i_cnt) = If(Stp_file Is Nothing, "", Stp_file.Comments)
                Next i_cnt
            End If
        Catch ex As Exception
            Write_Error("btn_ActEpgUp_Click", ex.Message)
        End Try
    End Sub
End Class
