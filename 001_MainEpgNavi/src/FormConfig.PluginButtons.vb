' Backs the configuration form's plugin-order buttons, plugin "config" launchers, colour pickers
' and user-channel editor. Each move handler snapshots a plugin file-name array, builds a copy
' with the selected entry swapped with its neighbour, then clears the checked list box and refills
' it along with the parallel name and description arrays, so list position N matches array index
' N. The config handlers start the selected plugin file with the argument "config". Colour text
' boxes, preview panels and genre grid cells are kept in step through ColorDialog, the Validated
' handlers and CellFormatting. The channel editor shows fields 4 to 7 of the selected
' comma-separated value in FormChannelEdit and, on OK, rebinds the list box to a rebuilt list.
' Errors go to Write_Error with the handler name.
Imports System.IO

Imports ComponentFactory.Krypton.Toolkit

Partial Public Class FormConfig
    Inherits KryptonForm

    ''' <summary>
    ''' Moves the selected ActEpg plugin one place down by swapping it with the entry below, then
    ''' rebuilds clb_ActEpg, ActEpg_Path and ActEpg_Desctiption in the new order.
    ''' </summary>
    Private Sub btn_ActEpgDown_Click _
        ( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs _
        ) Handles btn_ActEpgDown.Click

        ' Section name handed to Write_Error so the log shows which handler failed.
        Const sct As String = "btn_ActEpgDown_Click"

        Dim ary_bfrData As New ArrayList        '移動前格納用配列
        Dim ary_aftData As New ArrayList        '移動後格納用配列
        Dim verInfo As FileVersionInfo = Nothing   ' プラグイン情報
        Dim selIndex As Integer = 0
        Dim cnt As Integer

        Try

            '移動前、一覧に存在している内容をバックアップ
            For cnt = 0 To ActEpg_Path.Length - 1
                ' The old order stays in ary_bfrData and the new one is built in ary_aftData, so
                ' the swap reads only unchanged values while ActEpg_Path is rewritten below.
                ary_bfrData.Add(ActEpg_Path(cnt))
            Next

            '現在選択されている配列番号を取得
            selIndex = clb_ActEpg.SelectedIndex

            '有効なインデックスなら移動作業実施
            If selIndex >= 0 And selIndex < (ary_bfrData.Count - 1) Then

                '移動後データ作成 ---------------------------------------------------
                For cnt = 0 To ary_bfrData.Count - 1
                    ' The guard above lets only 0 to Count-2 through, so cnt + 1 stays in range.
                    ' Example with [A, B, C] and B selected (1): cnt 0 keeps A, cnt 1 takes C, cnt
                    ' 2 takes B, giving [A, C, B]. Selecting C (the last) or nothing (-1) leaves
                    ' the list untouched.
                    If cnt = selIndex Then                                  'ターゲットレコードなら
                        ary_aftData.Add(ary_bfrData(cnt + 1))               '１つ下の項目を上に
                    ElseIf cnt = selIndex + 1 Then                          'ターゲットレコードの次の項目なら
                        ary_aftData.Add(ary_bfrData(cnt - 1))               '１つ上の項目を下に
                    Else
                        ary_aftData.Add(ary_bfrData(cnt))
                    End If
                Next

                '画面の内容を一旦クリア
                clb_ActEpg.Items.Clear()

                '移動後データ反映 ---------------------------------------------------
                For cnt = 0 To ary_aftData.Count - 1

                    ' Each pass resizes both arrays to cnt + 1 elements while keeping their
                    ' contents. Since ary_aftData has as many entries as the old array, both end
                    ' at their original length, and index cnt is always valid.
                    ReDim Preserve ActEpg_Path(cnt)
                    ReDim Preserve ActEpg_Desctiption(cnt)

                    ' A plugin file removed since the list was filled keeps its place, with no
                    ' description.
                    verInfo = If(File.Exists(Path_Plugin_ActEpg & ary_aftData(cnt)), FileVersionInfo.GetVersionInfo(Path_Plugin_ActEpg & ary_aftData(cnt)), Nothing)

                    ' After Clear the new item lands at index cnt, which SetItemChecked and the
                    ' array writes below rely on. Its text comes from Get_MenuName with the full
                    ' plugin path and True.
                    clb_ActEpg.Items.Add _
                        ( _
                            Get_MenuName _
                            ( _
                                Path_Plugin_ActEpg & ary_aftData(cnt), _
                                True _
                            ) _
                        )
                    ' Every rebuilt entry is set checked, whatever its state before the move.
                    clb_ActEpg.SetItemChecked(cnt, True)
                    ' GetFileName keeps only the part after the last directory separator, so the
                    ' array goes on holding names that are joined to Path_Plugin_ActEpg when used.
                    ActEpg_Path(cnt) = Path.GetFileName(Path_Plugin_ActEpg & ary_aftData(cnt))
                    ' The description is the file's version-info Comments, or an empty string when
                    ' the file was not found.
                    ActEpg_Desctiption(cnt) = If(verInfo Is Nothing, "", verInfo.Comments)

                Next

            End If

        Catch ex As Exception
            ' Any exception, for example from reading version info, is logged and not rethrown;
            ' the handler simply ends.
            Write_Error(sct, ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Moves the selected GetRec plugin one place up by swapping it with the entry above, then
    ''' rebuilds clb_GetRec, GetRec_Path and GetRec_Desctiption in that order.
    ''' </summary>
    Private Sub btn_GetRecUp_Click _
        ( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs _
        ) Handles btn_GetRecUp.Click

        Const sct As String = "btn_GetRecUp_Click"

        Dim ary_bfrData As New ArrayList        '移動前格納用配列
        Dim ary_aftData As New ArrayList        '移動後格納用配列
        Dim verInfo As FileVersionInfo = Nothing   ' プラグイン情報
        Dim selIndex As Integer = 0
        Dim cnt As Integer

        Try

            '移動前、一覧に存在している内容をバックアップ
            For cnt = 0 To GetRec_Path.Length - 1
                ' Snapshot of the current order; the swapped order is built separately in
                ' ary_aftData.
                ary_bfrData.Add(GetRec_Path(cnt))
            Next

            '現在選択されている配列番号を取得
            selIndex = clb_GetRec.SelectedIndex

            '有効なインデックスなら移動作業実施
            If selIndex >= 1 Then

                '移動後データ作成 ---------------------------------------------------
                For cnt = 0 To ary_bfrData.Count - 1
                    ' Only selIndex 1 or more gets here, so cnt - 1 in the second branch is never
                    ' negative. Example with [A, B, C] and C selected (2): cnt 1 takes C, cnt 2
                    ' takes B, giving [A, C, B]. The first entry (0) or no selection (-1) changes
                    ' nothing.
                    If cnt = selIndex - 1 Then                              'ターゲットレコードの１つ上なら
                        ary_aftData.Add(ary_bfrData(cnt + 1))               '１つ下の項目を上に
                    ElseIf cnt = selIndex Then                              'ターゲットレコードなら
                        ary_aftData.Add(ary_bfrData(cnt - 1))               '１つ上の項目を下に
                    Else
                        ary_aftData.Add(ary_bfrData(cnt))
                    End If
                Next

                '画面の内容を一旦クリア
                clb_GetRec.Items.Clear()

                '移動後データ反映 ---------------------------------------------------
                For cnt = 0 To ary_aftData.Count - 1

                    ' Same resize-while-filling as the move-down handlers: both arrays grow to cnt
                    ' + 1 and end at the old length.
                    ReDim Preserve GetRec_Path(cnt)
                    ReDim Preserve GetRec_Desctiption(cnt)

                    ' As in the ActEpg handler, a missing file gives Nothing here and so an empty
                    ' description below.
                    verInfo = If(File.Exists(Path_Plugin_Getrec & ary_aftData(cnt)), FileVersionInfo.GetVersionInfo(Path_Plugin_Getrec & ary_aftData(cnt)), Nothing)

                    clb_GetRec.Items.Add _
                        ( _
                            Get_MenuName _
                            ( _
                                Path_Plugin_Getrec & ary_aftData(cnt), _
                                True _
                            ) _
                        )
                    ' The list was cleared, so item cnt is the one just added; it is left checked.
                    clb_GetRec.SetItemChecked(cnt, True)
                    GetRec_Path(cnt) = Path.GetFileName(Path_Plugin_Getrec & ary_aftData(cnt))
                    GetRec_Desctiption(cnt) = If(verInfo Is Nothing, "", verInfo.Comments)

                Next

            End If

        Catch ex As Exception
            Write_Error(sct, ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Moves the selected GetRec plugin down one place, the mirror of btn_GetRecUp_Click.
    ''' </summary>
    Private Sub btn_GetRecDown_Click _
        ( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs _
        ) Handles btn_GetRecDown.Click

        Const sct As String = "btn_GetRecDown_Click"

        Dim ary_bfrData As New ArrayList        '移動前格納用配列
        Dim ary_aftData As New ArrayList        '移動後格納用配列
        Dim verInfo As FileVersionInfo = Nothing   ' プラグイン情報
        Dim selIndex As Integer = 0
        Dim cnt As Integer

        Try

            '移動前、一覧に存在している内容をバックアップ
            For cnt = 0 To GetRec_Path.Length - 1
                ary_bfrData.Add(GetRec_Path(cnt))
            Next

            '現在選択されている配列番号を取得
            selIndex = clb_GetRec.SelectedIndex

            '有効なインデックスなら移動作業実施
            If selIndex >= 0 And selIndex < (ary_bfrData.Count - 1) Then

                '移動後データ作成 ---------------------------------------------------
                For cnt = 0 To ary_bfrData.Count - 1
                    ' The guard allows 0 to Count-2. Example with [A, B, C] and A selected (0):
                    ' cnt 0 takes B, cnt 1 takes A, cnt 2 keeps C, giving [B, A, C].
                    If cnt = selIndex Then                                  'ターゲットレコードなら
                        ary_aftData.Add(ary_bfrData(cnt + 1))               '１つ下の項目を上に
                    ElseIf cnt = selIndex + 1 Then                          'ターゲットレコードの次の項目なら
                        ary_aftData.Add(ary_bfrData(cnt - 1))               '１つ上の項目を下に
                    Else
                        ary_aftData.Add(ary_bfrData(cnt))
                    End If
                Next

                '画面の内容を一旦クリア
                clb_GetRec.Items.Clear()

                '移動後データ反映 ---------------------------------------------------
                For cnt = 0 To ary_aftData.Count - 1

                    ' The arrays are rebuilt index by index in step with clb_GetRec, so positions
                    ' keep matching.
                    ReDim Preserve GetRec_Path(cnt)
                    ReDim Preserve GetRec_Desctiption(cnt)

                    verInfo = If(File.Exists(Path_Plugin_Getrec & ary_aftData(cnt)), FileVersionInfo.GetVersionInfo(Path_Plugin_Getrec & ary_aftData(cnt)), Nothing)

                    clb_GetRec.Items.Add _
                        ( _
                            Get_MenuName _
                            ( _
                                Path_Plugin_Getrec & ary_aftData(cnt), _
                                True _
                            ) _
                        )
                    clb_GetRec.SetItemChecked(cnt, True)
                    ' Stores the bare file name; Path_Plugin_Getrec is put in front again whenever
                    ' the file is checked or started.
                    GetRec_Path(cnt) = Path.GetFileName(Path_Plugin_Getrec & ary_aftData(cnt))
                    GetRec_Desctiption(cnt) = If(verInfo Is Nothing, "", verInfo.Comments)

                Next

            End If

        Catch ex As Exception
            Write_Error(sct, ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Moves the selected ActRec plugin up one place; the steps match btn_GetRecUp_Click with the
    ''' ActRec list, arrays and folder.
    ''' </summary>
    Private Sub btn_ActRecUp_Click _
        ( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs _
        ) Handles btn_ActRecUp.Click

        Const sct As String = "btn_ActRecUp_Click"

        Dim ary_bfrData As New ArrayList        '移動前格納用配列
        Dim ary_aftData As New ArrayList        '移動後格納用配列
        Dim verInfo As FileVersionInfo = Nothing   ' プラグイン情報
        Dim selIndex As Integer = 0
        Dim cnt As Integer

        Try

            '移動前、一覧に存在している内容をバックアップ
            For cnt = 0 To ActRec_Path.Length - 1
                ary_bfrData.Add(ActRec_Path(cnt))
            Next

            '現在選択されている配列番号を取得
            selIndex = clb_ActRec.SelectedIndex

            '有効なインデックスなら移動作業実施
            If selIndex >= 1 Then

                '移動後データ作成 ---------------------------------------------------
                For cnt = 0 To ary_bfrData.Count - 1
                    ' Swaps positions selIndex - 1 and selIndex; for example [A, B] with B
                    ' selected (1) becomes [B, A].
                    If cnt = selIndex - 1 Then                              'ターゲットレコードの１つ上なら
                        ary_aftData.Add(ary_bfrData(cnt + 1))               '１つ下の項目を上に
                    ElseIf cnt = selIndex Then                              'ターゲットレコードなら
                        ary_aftData.Add(ary_bfrData(cnt - 1))               '１つ上の項目を下に
                    Else
                        ary_aftData.Add(ary_bfrData(cnt))
                    End If
                Next

                '画面の内容を一旦クリア
                clb_ActRec.Items.Clear()

                '移動後データ反映 ---------------------------------------------------
                For cnt = 0 To ary_aftData.Count - 1

                    ' ActRec_Path and ActRec_Desctiption are resized together, so both stay as
                    ' long as clb_ActRec.
                    ReDim Preserve ActRec_Path(cnt)
                    ReDim Preserve ActRec_Desctiption(cnt)

                    verInfo = If(File.Exists(Path_Plugin_ActRec & ary_aftData(cnt)), FileVersionInfo.GetVersionInfo(Path_Plugin_ActRec & ary_aftData(cnt)), Nothing)

                    clb_ActRec.Items.Add _
                        ( _
                            Get_MenuName _
                            ( _
                                Path_Plugin_ActRec & ary_aftData(cnt), _
                                True _
                            ) _
                        )
                    clb_ActRec.SetItemChecked(cnt, True)
                    ActRec_Path(cnt) = Path.GetFileName(Path_Plugin_ActRec & ary_aftData(cnt))
                    ActRec_Desctiption(cnt) = If(verInfo Is Nothing, "", verInfo.Comments)

                Next

            End If

        Catch ex As Exception
            Write_Error(sct, ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Moves the selected ActRec plugin down one place, the mirror of btn_ActRecUp_Click.
    ''' </summary>
    Private Sub btn_ActRecDown_Click _
        ( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs _
        ) Handles btn_ActRecDown.Click

        Const sct As String = "btn_ActRecDown_Click"

        Dim ary_bfrData As New ArrayList        '移動前格納用配列
        Dim ary_aftData As New ArrayList        '移動後格納用配列
        Dim verInfo As FileVersionInfo = Nothing   ' プラグイン情報
        Dim selIndex As Integer = 0
        Dim cnt As Integer

        Try

            '移動前、一覧に存在している内容をバックアップ
            For cnt = 0 To ActRec_Path.Length - 1
                ary_bfrData.Add(ActRec_Path(cnt))
            Next

            '現在選択されている配列番号を取得
            selIndex = clb_ActRec.SelectedIndex

            '有効なインデックスなら移動作業実施
            If selIndex >= 0 And selIndex < (ary_bfrData.Count - 1) Then

                '移動後データ作成 ---------------------------------------------------
                For cnt = 0 To ary_bfrData.Count - 1
                    ' Swaps positions selIndex and selIndex + 1; the last entry cannot move down
                    ' because the guard stops at Count-2.
                    If cnt = selIndex Then                                  'ターゲットレコードなら
                        ary_aftData.Add(ary_bfrData(cnt + 1))               '１つ下の項目を上に
                    ElseIf cnt = selIndex + 1 Then                          'ターゲットレコードの次の項目なら
                        ary_aftData.Add(ary_bfrData(cnt - 1))               '１つ上の項目を下に
                    Else
                        ary_aftData.Add(ary_bfrData(cnt))
                    End If
                Next

                '画面の内容を一旦クリア
                clb_ActRec.Items.Clear()

                '移動後データ反映 ---------------------------------------------------
                For cnt = 0 To ary_aftData.Count - 1

                    ReDim Preserve ActRec_Path(cnt)
                    ReDim Preserve ActRec_Desctiption(cnt)

                    verInfo = If(File.Exists(Path_Plugin_ActRec & ary_aftData(cnt)), FileVersionInfo.GetVersionInfo(Path_Plugin_ActRec & ary_aftData(cnt)), Nothing)

                    clb_ActRec.Items.Add _
                        ( _
                            Get_MenuName _
                            ( _
                                Path_Plugin_ActRec & ary_aftData(cnt), _
                                True _
                            ) _
                        )
                    ' All rebuilt entries end checked.
                    clb_ActRec.SetItemChecked(cnt, True)
                    ActRec_Path(cnt) = Path.GetFileName(Path_Plugin_ActRec & ary_aftData(cnt))
                    ActRec_Desctiption(cnt) = If(verInfo Is Nothing, "", verInfo.Comments)

                Next

            End If

        Catch ex As Exception
            Write_Error(sct, ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Starts the selected GetEpg plugin with the argument "config" when its file exists; nothing
    ''' happens without a selection or a file.
    ''' </summary>
    Private Sub btn_GetEpgConfig_Click _
        ( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs _
        ) Handles btn_GetEpgConfig.Click

        Const sct As String = "btn_GetEpgConfig_Click"

        Dim selIndex As Integer = 0

        Try

            selIndex = clb_GetEpg.SelectedIndex

            If selIndex >= 0 Then
                ' The array holds bare names, so the plugin folder is put in front both for the
                ' existence check and for the start.
                If File.Exists(Path_Plugin_Getepg & GetEpg_Path(selIndex)) Then
                    ' Close and Dispose release this form's handle on the started process straight
                    ' away; the plugin keeps running on its own and the handler does not wait for
                    ' it.
                    With Process.Start(Path_Plugin_Getepg & GetEpg_Path(selIndex), "config")
                        .Close()
                        .Dispose()
                    End With
                End If
            End If

        Catch ex As Exception
            ' Start failures, such as a file that cannot be run, are logged here.
            Write_Error(sct, ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Same as the GetEpg config handler, for the selected ActEpg plugin and its folder.
    ''' </summary>
    Private Sub btn_ActEpgConfig_Click _
        ( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs _
        ) Handles btn_ActEpgConfig.Click

        Const sct As String = "btn_ActEpgConfig_Click"

        Dim selIndex As Integer = 0

        Try

            selIndex = clb_ActEpg.SelectedIndex

            If selIndex >= 0 Then
                ' Indexes ActEpg_Path by the list position, relying on the move handlers keeping
                ' both in the same order.
                If File.Exists(Path_Plugin_ActEpg & ActEpg_Path(selIndex)) Then
                    With Process.Start(Path_Plugin_ActEpg & ActEpg_Path(selIndex), "config")
                        .Close()
                        .Dispose()
                    End With
                End If
            End If

        Catch ex As Exception
            Write_Error(sct, ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Starts the selected GetRec plugin with "config", in the same way as the handlers above.
    ''' </summary>
    Private Sub btn_GetRecConfig_Click _
        ( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs _
        ) Handles btn_GetRecConfig.Click

        Const sct As String = "btn_GetRecConfig_Click"

        Dim selIndex As Integer = 0

        Try

            selIndex = clb_GetRec.SelectedIndex

            If selIndex >= 0 Then
                If File.Exists(Path_Plugin_Getrec & GetRec_Path(selIndex)) Then
                    With Process.Start(Path_Plugin_Getrec & GetRec_Path(selIndex), "config")
                        .Close()
                        .Dispose()
                    End With
                End If
            End If

        Catch ex As Exception
            Write_Error(sct, ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Starts the selected ActRec plugin with "config", in the same way as the handlers above.
    ''' </summary>
    Private Sub btn_ActRecConfig_Click _
        ( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs _
        ) Handles btn_ActRecConfig.Click

        Const sct As String = "btn_ActRecConfig_Click"

        Dim selIndex As Integer = 0

        Try

            selIndex = clb_ActRec.SelectedIndex

            If selIndex >= 0 Then
                If File.Exists(Path_Plugin_ActRec & ActRec_Path(selIndex)) Then
                    With Process.Start(Path_Plugin_ActRec & ActRec_Path(selIndex), "config")
                        .Close()
                        .Dispose()
                    End With
                End If
            End If

        Catch ex As Exception
            Write_Error(sct, ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Lets the user pick the colour for reserved running items and writes it to both the text box
    ''' and the preview panel.
    ''' </summary>
    Private Sub btn_ReserveRunColor_Click _
        ( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs _
        ) Handles btn_ReserveRunColor.Click

        Dim dialog As New ColorDialog

        With dialog
            ' The dialog opens on the colour now shown in the preview panel.
            .Color = pnl_ReserveRunColor.BackColor
            .AllowFullOpen = True
            .SolidColorOnly = False
            ' A fixed set of sixteen custom swatches is loaded into the dialog each time.
            .CustomColors = New Integer() {51, 102, 153, 204, 13056, 13107, 13158, 13209, 13260, 26112, 26163, 26214, 26265, 26316, 39168, 39219}
        End With

        If dialog.ShowDialog() = DialogResult.OK Then

            ' Text and panel are set together so they match; typed text is checked separately in
            ' txt_ReserveRunColor_Validated.
            txt_ReserveRunColor.Text = Get_ColorStr(dialog.Color)
            pnl_ReserveRunColor.BackColor = dialog.Color

        End If

    End Sub

    ''' <summary>
    ''' Writes a picked colour into the COLOR_MAIN cell of the selected genre row;
    ''' dgv_GenreColor_CellFormatting then paints the cell.
    ''' </summary>
    Private Sub btn_GenreColor_Click _
        ( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs _
        ) Handles btn_GenreColor.Click

        Dim dialog As New ColorDialog

        With dialog
            ' The starting colour is taken from pnl_TaskTrayBackColor.
            .Color = pnl_TaskTrayBackColor.BackColor
            .AllowFullOpen = True
            .SolidColorOnly = False
            .CustomColors = New Integer() {16769272, 14742015, 13886975, 15527148, 16772789, 15007716, 16710120, 14417913, 16640414, 15983359, 16441799, 15528162, 16777215, 16777189, 14548991, 14548969}
        End With

        If dialog.ShowDialog() = DialogResult.OK Then
            ' Only the first selected row is changed, and only while it is still marked selected;
            ' with no selection the picked colour is dropped.
            If dgv_GenreColor.SelectedRows.Count > 0 AndAlso dgv_GenreColor.SelectedRows(0).Selected Then
                dgv_GenreColor.SelectedRows(0).Cells("COLOR_MAIN").Value = Get_ColorStr(dialog.Color)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same as btn_GenreColor_Click for dgv_GenreColorSub and its COLOR_SUB column.
    ''' </summary>
    Private Sub btn_GenreColorSub_Click _
        ( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs _
        ) Handles btn_GenreColorSub.Click

        Dim dialog As New ColorDialog

        With dialog
            .Color = pnl_TaskTrayBackColor.BackColor
            .AllowFullOpen = True
            .SolidColorOnly = False
            .CustomColors = New Integer() {16769272, 14742015, 13886975, 15527148, 16772789, 15007716, 16710120, 14417913, 16640414, 15983359, 16441799, 15528162, 16777215, 16777189, 14548991, 14548969}
        End With

        If dialog.ShowDialog() = DialogResult.OK Then
            If dgv_GenreColorSub.SelectedRows.Count > 0 AndAlso dgv_GenreColorSub.SelectedRows(0).Selected Then
                dgv_GenreColorSub.SelectedRows(0).Cells("COLOR_SUB").Value = Get_ColorStr(dialog.Color)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Edits the selected user channel in FormChannelEdit and, on OK, swaps that entry for a new
    ''' ChannelList in ary_ChannelList, rebinds lib_UserChannel and sets flg_Config_Change.
    ''' </summary>
    Private Sub btn_ChannelEdit_Click _
        ( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs _
        ) Handles btn_ChannelEdit.Click

        Dim Chkvalue As String          '更新前文字列
        Dim ary_bfrData As ArrayList    '更新後データ格納用配列
        Dim sct As String = "btn_ChannelEdit_Click"
        Dim selIndex As Integer = 0
        Dim cnt As Integer

        Try

            ' The form is disposed at the end of every run, so a fresh one is made when the old
            ' one is gone.
            If frm_ChannelEdit.IsDisposed = True Then frm_ChannelEdit = New FormChannelEdit

            ' With nothing selected SelectedIndex is -1, Items(-1) throws, and the Catch logs it
            ' without opening the editor.
            Dim dataVal As ChannelList = CType(lib_UserChannel.Items(lib_UserChannel.SelectedIndex), ChannelList)

            Chkvalue = dataVal.Value

            '画面へデータ反映
            frm_ChannelEdit.txt_AreaChannel.Text = Chkvalue.Split(","c)(4)        'エリアチャンネル
            ' Value must have at least eight comma-separated fields; a shorter value throws here
            ' and is logged.
            frm_ChannelEdit.txt_ChannelName.Text = Chkvalue.Split(","c)(5)        'チャンネル名
            frm_ChannelEdit.txt_Remocon.Text = Chkvalue.Split(","c)(6)            'リモコン番号
            frm_ChannelEdit.txt_Url.Text = Chkvalue.Split(","c)(7)                'チャンネルURL

            ' Cancel or close leaves the list, ary_ChannelList and the change flag untouched.
            If frm_ChannelEdit.ShowDialog = Windows.Forms.DialogResult.OK Then

                '修正内容取込

                '更新後のデータを格納する配列を初期化
                ary_bfrData = New ArrayList

                '更新前インデックスが取得できればそのレコードのみ内容を変える
                selIndex = 0
                ' Read again here; the new list is built from ary_ChannelList, so this ListBox
                ' index must match its order.
                selIndex = lib_UserChannel.SelectedIndex

                If selIndex >= 0 Then

                    For cnt = 0 To ary_ChannelList.Count - 1
                        ' The replaced record keeps fields 0 to 3 (area and channel codes) of the
                        ' selected entry. Commas typed into the name and area channel become "、",
                        ' keeping them at positions 4 and 5 for the Split above.
                        If cnt = selIndex Then      '該当レコードなら
                            '変更後の内容で配列に格納
                            ary_bfrData.Add _
                            ( _
                                New ChannelList _
                                ( _
                                    frm_ChannelEdit.txt_ChannelName.Text.Trim.Replace(",", "、"), _
                                    (String.Join(",", Chkvalue.Split(","c), 0, 4) & "," & frm_ChannelEdit.txt_AreaChannel.Text.Trim.Replace(",", "、") & "," & frm_ChannelEdit.txt_ChannelName.Text.Trim.Replace(",", "、") & "," & frm_ChannelEdit.txt_Remocon.Text & "," & frm_ChannelEdit.txt_Url.Text.Trim) _
                                ) _
                            )
                        Else
                            '該当レコードでなければそのまま配列に格納
                            ary_bfrData.Add(ary_ChannelList(cnt))
                        End If
                    Next

                    '表示のクリア
                    lib_UserChannel.DataSource = Nothing
                    '表示用配列の差し替え
                    ary_ChannelList = ary_bfrData
                    '再表示
                    lib_UserChannel.DataSource = ary_ChannelList
                    ' Setting DataSource to Nothing clears DisplayMember, so both member names are
                    ' set again after rebinding.
                    lib_UserChannel.DisplayMember = "Display"
                    lib_UserChannel.ValueMember = "Value"

                    '更新フラグＯＮ
                    flg_Config_Change = True

                End If

            End If

            ' Disposed on OK and Cancel alike, which is why the IsDisposed check at the top
            ' recreates it.
            frm_ChannelEdit.Dispose()

        Catch ex As Exception
            Write_Error(sct, ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Runs once the box has validated. Empty text is accepted and leaves the panel as it was;
    ''' rejected text is replaced and focus returns to the box.
    ''' </summary>
    Private Sub txt_ReserveRunColor_Validated _
        ( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs _
        ) Handles txt_ReserveRunColor.Validated

        Const sct As String = "txt_ReserveRunColor_Validated"

        If txt_ReserveRunColor.Text = "" Then

        Else

            ' When Check_Color rejects the text, the panel keeps its old colour while the text
            ' shows the reset value.
            If Not Check_Color(txt_ReserveRunColor.Text) Then
                MessageBox.Show("色指定が正しくありません", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                txt_ReserveRunColor.Text = "FF0000"       '赤
                txt_ReserveRunColor.Focus()
            Else
                ' Only text that passed Check_Color reaches the panel; Color.Red is the second
                ' argument given to Get_Color.
                pnl_ReserveRunColor.BackColor = Get_Color(txt_ReserveRunColor.Text, Color.Red)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Picks the task-tray background colour and writes it to the text box and the preview panel
    ''' together.
    ''' </summary>
    Private Sub btn_TaskTrayBackColor_Click _
        ( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs _
        ) Handles btn_TaskTrayBackColor.Click

        Dim dialog As New ColorDialog

        With dialog
            .Color = pnl_TaskTrayBackColor.BackColor
            .AllowFullOpen = True
            .SolidColorOnly = False
            .CustomColors = New Integer() {16769272, 14742015, 13886975, 15527148, 16772789, 15007716, 16710120, 14417913, 16640414, 15983359, 16441799, 15528162, 16777215, 16777189, 14548991, 14548969}
        End With

        If dialog.ShowDialog() = DialogResult.OK Then

            txt_TaskTrayBackColor.Text = Get_ColorStr(dialog.Color)
            pnl_TaskTrayBackColor.BackColor = dialog.Color

        End If

    End Sub

    ''' <summary>
    ''' Same checks as txt_ReserveRunColor_Validated, for the task-tray colour text.
    ''' </summary>
    Private Sub txt_TaskTrayBackColor_Validated _
        ( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs _
        ) Handles txt_TaskTrayBackColor.Validated

        Const sct As String = "txt_TaskTrayBackColor_Validated"

        If txt_TaskTrayBackColor.Text = "" Then

        Else

            If Not Check_Color(txt_TaskTrayBackColor.Text) Then
                MessageBox.Show("色指定が正しくありません", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                txt_TaskTrayBackColor.Text = "FF0000"       '赤
                txt_TaskTrayBackColor.Focus()
            Else
                ' Valid text updates the preview panel; empty or rejected text does not.
                pnl_TaskTrayBackColor.BackColor = Get_Color(txt_TaskTrayBackColor.Text, Color.Red)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Paints each COLOR_MAIN and COLOR_SUB cell's background with the colour its own text names;
    ''' the text itself is not changed. Non-string values leave the style as it is, and an empty
    ''' string gives white.
    ''' </summary>
    Private Sub dgv_GenreColor_CellFormatting _
        ( _
            ByVal sender As Object, _
            ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs _
        ) Handles dgv_GenreColor.CellFormatting, dgv_GenreColorSub.CellFormatting

        Const sct As String = "dgv_GenreColor_CellFormatting"

        ' One handler serves both genre grids, so the grid is taken from sender.
        Dim DGV As DataGridView = CType(sender, DataGridView)

        Try

            ' Other columns are left to the grid's default formatting.
            If DGV.Columns(e.ColumnIndex).Name = "COLOR_MAIN" Or DGV.Columns(e.ColumnIndex).Name = "COLOR_SUB" Then
                If TypeOf e.Value Is String Then
                    '色を設定
                    If e.Value.ToString <> "" Then
                        e.CellStyle.BackColor = Get_Color(e.Value.ToString, Color.White)
                    Else
                        e.CellStyle.BackColor = Color.White
                    End If
                End If
            End If

        Catch ex As Exception
            ' An error while working out a colour is logged and that cell keeps its default style;
            ' later cells are formatted as usual.
            Write_Error(sct, ex.Message)
        End Try

    End Sub

End Class
