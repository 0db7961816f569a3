' Keeps recording presets in a ".setting" file beside the executable and applies them to the
' form's option combo boxes. Read_dv_Setting loads each comma-separated line into a 19-column
' DataView, and Make_String_Setting turns such a view back into file text with one line replaced
' or a new line put first. The selection handler reads columns by the names Read_dv_Setting
' assigns, turning each stored value into a combo index through ComboDefault. Two buttons round
' this out: one sends a model-specific delete and then writes a ".reget" file, and the other takes
' start and end times from a time-table dialog and adjusts them.
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Text

Partial Public Class FormMain

    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Builds the full settings-file text from dv_Set, one line per row, with fields 0 to 18 joined
    ''' by commas. When Mode is True, the row at Index is replaced by dv_Line; for example, with
    ''' three rows and Index 1 the result is row0, dv_Line, row2. If Index is outside the rows,
    ''' dv_Line is left out entirely. When Mode is False, dv_Line is written first and every row
    ''' follows it. Any exception is swallowed and the text built so far is returned.
    ''' </summary>
    Public Function Make_String_Setting(ByVal dv_Set As DataView, ByVal dv_Line As String, ByVal Index As Integer, ByVal Mode As Boolean) As String
        Dim bb As String = ""
        Try
            If Mode = True Then
                If dv_Set.Count > 0 Then
                    For i = 0 To dv_Set.Count - 1
                        If i = Index Then
                            bb &= dv_Line & vbNewLine
                        Else
                            ' The nineteen fields here follow the column order that
                            ' Read_dv_Setting creates, so a line written here splits back into the
                            ' same columns.
                            bb &= dv_Set(i).Item(0) & ","
                            bb &= dv_Set(i).Item(1) & ","
                            bb &= dv_Set(i).Item(2) & ","
                            bb &= dv_Set(i).Item(3) & ","
                            bb &= dv_Set(i).Item(4) & ","
                            bb &= dv_Set(i).Item(5) & ","
                            bb &= dv_Set(i).Item(6) & ","
                            bb &= dv_Set(i).Item(7) & ","
                            bb &= dv_Set(i).Item(8) & ","
                            bb &= dv_Set(i).Item(9) & ","
                            bb &= dv_Set(i).Item(10) & ","
                            bb &= dv_Set(i).Item(11) & ","
                            bb &= dv_Set(i).Item(12) & ","
                            bb &= dv_Set(i).Item(13) & ","
                            bb &= dv_Set(i).Item(14) & ","
                            bb &= dv_Set(i).Item(15) & ","
                            bb &= dv_Set(i).Item(16) & ","
                            bb &= dv_Set(i).Item(17) & ","
                            bb &= dv_Set(i).Item(18) & vbNewLine
                        End If
                    Next
                Else
                End If
            Else
                ' In this mode dv_Line always comes first, so an empty view yields dv_Line plus a
                ' single line break.
                bb &= dv_Line & vbNewLine
                If dv_Set.Count > 0 Then
                    For i = 0 To dv_Set.Count - 1
                        bb &= dv_Set(i).Item(0) & ","
                        bb &= dv_Set(i).Item(1) & ","
                        bb &= dv_Set(i).Item(2) & ","
                        bb &= dv_Set(i).Item(3) & ","
                        bb &= dv_Set(i).Item(4) & ","
                        bb &= dv_Set(i).Item(5) & ","
                        bb &= dv_Set(i).Item(6) & ","
                        bb &= dv_Set(i).Item(7) & ","
                        bb &= dv_Set(i).Item(8) & ","
                        bb &= dv_Set(i).Item(9) & ","
                        bb &= dv_Set(i).Item(10) & ","
                        bb &= dv_Set(i).Item(11) & ","
                        bb &= dv_Set(i).Item(12) & ","
                        bb &= dv_Set(i).Item(13) & ","
                        bb &= dv_Set(i).Item(14) & ","
                        bb &= dv_Set(i).Item(15) & ","
                        bb &= dv_Set(i).Item(16) & ","
                        bb &= dv_Set(i).Item(17) & ","
                        bb &= dv_Set(i).Item(18) & vbNewLine
                    Next
                Else
                End If
            End If
        Catch ex As Exception

        End Try
        Return bb
    End Function
    ''' <summary>
    ''' Reads the ".setting" file into a DataView with 19 string columns. Each line becomes one row,
    ''' in file order.
    ''' </summary>
    Public Function Read_dv_Setting() As DataView
        Dim dt As New DataTable
        Dim dv As DataView
        Dim cmd_FileName As String = ""

        Dim d() As String
        Dim dr As DataRow

        ' Stays Nothing unless the whole file is read, so on any failure the caller receives
        ' Nothing, not a partial view.
        dv = Nothing

        Try
            dt.Columns.Add(New DataColumn("SET_NAME", GetType(System.String)))
            dt.Columns.Add(New DataColumn("cmb_Genre", GetType(System.String)))
            dt.Columns.Add(New DataColumn("cmb_Rec_priority", GetType(System.String)))
            dt.Columns.Add(New DataColumn("cmb_Auto_delete", GetType(System.String)))
            dt.Columns.Add(New DataColumn("cmb_Disc", GetType(System.String)))
            dt.Columns.Add(New DataColumn("cmb_Folder", GetType(System.String)))
            dt.Columns.Add(New DataColumn("cmb_Vrate", GetType(System.String)))
            dt.Columns.Add(New DataColumn("cmb_Vbitrate", GetType(System.String)))
            dt.Columns.Add(New DataColumn("cmb_Amode", GetType(System.String)))
            dt.Columns.Add(New DataColumn("cmb_Aspect", GetType(System.String)))
            dt.Columns.Add(New DataColumn("cmb_Dvdr", GetType(System.String)))
            dt.Columns.Add(New DataColumn("cmb_LVoice", GetType(System.String)))
            dt.Columns.Add(New DataColumn("cmb_Edge_left", GetType(System.String)))
            dt.Columns.Add(New DataColumn("cmb_BAutoChapter", GetType(System.String)))
            dt.Columns.Add(New DataColumn("cmb_MagicChapter", GetType(System.String)))
            dt.Columns.Add(New DataColumn("cmb_CM_Chapter", GetType(System.String)))
            dt.Columns.Add(New DataColumn("cmb_BVPerform", GetType(System.String)))
            dt.Columns.Add(New DataColumn("cmb_BAudioAutoChapter", GetType(System.String)))
            dt.Columns.Add(New DataColumn("cmb_BDvdAutoChapter", GetType(System.String)))
            '----------------------------------------------------------------------------------
            cmd_FileName = ClassMain.GetAssmblyDirecrtory() & "\" & System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".setting"

            Using fs As New FileStream(cmd_FileName, FileMode.OpenOrCreate, FileAccess.Read)
                Using tr As New StreamReader(fs, enc_jis)
                    While tr.EndOfStream = False
                        Dim L As String = tr.ReadLine
                        ' No quoting is handled, so a comma inside a value becomes an extra field.
                        ' More than 19 fields makes the ItemArray assignment throw. With fewer
                        ' fields, the remaining columns are left empty in the row.
                        d = L.Split(New Char() {","c})
                        dr = dt.NewRow()
                        dr.ItemArray = d
                        dt.Rows.Add(dr)
                    End While
                End Using
            End Using
            dv = New DataView(dt)

        Catch ex As Exception
            ' The error is shown and the method still returns; dv is still Nothing at this point.
            System.Windows.Forms.MessageBox.Show(ex.Message, _
                           "例外エラー発生(Read_dv_ConfigSet)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return dv
    End Function


    ''' <summary>
    ''' Applies the chosen preset to the eighteen option combos. The row position in dv_Setting is
    ''' taken to match the position in cmb_Setting.
    ''' </summary>
    Private Sub cmb_Setting_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Setting.SelectedIndexChanged
        Try
            If cmb_Setting.SelectedIndex >= 0 Then
                ' Skips the update when cmb_Setting lists more entries than dv_Setting has rows.
                If dv_Setting.Count > 0 AndAlso cmb_Setting.SelectedIndex <= dv_Setting.Count - 1 Then
                    ' Combos with no items are skipped. Any other exception ends the handler
                    ' with a message, and the combos after it keep their previous selection.
                    If cmb_Genre.Items.Count > 0 Then
                        ' A stored "3" selects the fourth item, and a non-numeric value selects
                        ' the first. An index past the combo's item count throws and stops the
                        ' handler.
                        cmb_Genre.SelectedIndex = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex)("cmb_Genre"))
                    End If
                    If cmb_Rec_priority.Items.Count > 0 Then
                        cmb_Rec_priority.SelectedIndex = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex)("cmb_Rec_priority"))
                    End If
                    If cmb_Auto_delete.Items.Count > 0 Then
                        cmb_Auto_delete.SelectedIndex = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex)("cmb_Auto_delete"))
                    End If
                    If cmb_Disc.Items.Count > 0 Then
                        cmb_Disc.SelectedIndex = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex)("cmb_Disc"))
                    End If
                    If cmb_Folder.Items.Count > 0 Then
                        cmb_Folder.SelectedIndex = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex)("cmb_Folder"))
                    End If
                    If cmb_Vrate.Items.Count > 0 Then
                        cmb_Vrate.SelectedIndex = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex)("cmb_Vrate"))
                    End If
                    If cmb_Vbitrate.Items.Count > 0 Then
                        cmb_Vbitrate.SelectedIndex = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex)("cmb_Vbitrate"))
                    End If
                    If cmb_Amode.Items.Count > 0 Then
                        cmb_Amode.SelectedIndex = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex)("cmb_Amode"))
                    End If
                    If cmb_Aspect.Items.Count > 0 Then
                        cmb_Aspect.SelectedIndex = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex)("cmb_Aspect"))
                    End If
                    If cmb_Dvdr.Items.Count > 0 Then
                        cmb_Dvdr.SelectedIndex = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex)("cmb_Dvdr"))
                    End If
                    If cmb_LVoice.Items.Count > 0 Then
                        cmb_LVoice.SelectedIndex = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex)("cmb_LVoice"))
                    End If
                    If cmb_Edge_left.Items.Count > 0 Then
                        cmb_Edge_left.SelectedIndex = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex)("cmb_Edge_left"))
                    End If
                    If cmb_BAutoChapter.Items.Count > 0 Then
                        cmb_BAutoChapter.SelectedIndex = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex)("cmb_BAutoChapter"))
                    End If
                    If cmb_MagicChapter.Items.Count > 0 Then
                        cmb_MagicChapter.SelectedIndex = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex)("cmb_MagicChapter"))
                    End If
                    If cmb_CM_Chapter.Items.Count > 0 Then
                        cmb_CM_Chapter.SelectedIndex = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex)("cmb_CM_Chapter"))
                    End If
                    If cmb_BVPerform.Items.Count > 0 Then
                        cmb_BVPerform.SelectedIndex = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex)("cmb_BVPerform"))
                    End If
                    If cmb_BAudioAutoChapter.Items.Count > 0 Then
                        cmb_BAudioAutoChapter.SelectedIndex = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex)("cmb_BAudioAutoChapter"))
                    End If
                    If cmb_BDvdAutoChapter.Items.Count > 0 Then
                        cmb_BDvdAutoChapter.SelectedIndex = ComboDefault(dv_Setting(cmb_Setting.SelectedIndex)("cmb_BDvdAutoChapter"))
                    End If
                End If
            End If

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, _
                           "例外エラー発生(cmb_Setting_SelectedIndexChanged)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Converts a stored field to a combo index. Text that is not numeric gives 0, and negative
    ''' values are raised to 0, so "-1" gives 0 and "5" gives 5. There is no upper limit here, so
    ''' the target combo must have enough items. CInt rounds decimals, so "2.5" gives 2.
    ''' </summary>
    Private Function ComboDefault(ByVal index As String) As Integer
        Dim c As Integer
        Dim DefaultIndex As Integer = 0
        If IsNumeric(index) = True Then
            DefaultIndex = CInt(index)
        Else
            DefaultIndex = 0
        End If
        c = DefaultIndex
        If DefaultIndex < 0 Then
            c = 0
        End If
        Return c
    End Function

    ''' <summary>
    ''' Asks for confirmation and, on OK, calls Post_Delete1 for RD_Model 0 or Post_Delete2 for
    ''' RD_Model 1. Any other model value posts nothing.
    ''' </summary>
    Private Sub btn_Del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                Handles btn_Del.Click

        If System.Windows.Forms.MessageBox.Show("削除します。よろしいですか？", _
                                                    "確認", _
                                                    MessageBoxButtons.OKCancel, _
                                                    MessageBoxIcon.Warning, _
                                                    MessageBoxDefaultButton.Button1 _
        ) = Windows.Forms.DialogResult.OK Then
            Select Case cls_Config.RD_Model
                Case 0
                    Post_Delete1()
                Case 1
                    Post_Delete2()
            End Select
        End If

        ' Everything from here on runs whether or not the user confirmed the delete. The local
        ' cmd_FileName hides the form field of the same name, so the field is reached through Me.
        Dim cmd_FileName As String = ClassMain.GetAssmblyDirecrtory() & "\" & System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".reget"

        If File.Exists(cmd_FileName) Then
            File.Delete(cmd_FileName)
        End If
        ' The file is written in code page 932. It stays empty when Me.cmd_FileName is empty.
        Using sw As StreamWriter = New StreamWriter(cmd_FileName, False, System.Text.Encoding.GetEncoding(932))
            If Me.cmd_FileName <> "" Then
                sw.Write(Me.cmd_FileName)
            Else
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Shows FormTimeChange over dv_TimeTable. On OK it copies the current row's start and end
    ''' times, and optionally its title, into the form's text boxes.
    ''' </summary>
    Private Sub btn_TimeChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                Handles btn_TimeChange.Click

        Dim fm As New FormTimeChange
        Dim n_date, k_date As DateTime
        Dim s_Time As String = ""
        Dim e_Time As String = ""
        Dim h As Integer
        Dim m As Integer

        fm.Title = Reserve_Title

        fm.dgv_TimeTable.DataSource = dv_TimeTable
        If fm.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim s_year As String
            Dim s_month As String
            Dim s_day As String

            s_Time = ""
            e_Time = ""

            ' Assumes the grid has a current cell when the dialog returns OK. Columns are read by name.
            s_Time = fm.dgv_TimeTable.Item("clm_StartTime", fm.dgv_TimeTable.CurrentCell.RowIndex).Value.ToString
            e_Time = fm.dgv_TimeTable.Item("clm_EndTime", fm.dgv_TimeTable.CurrentCell.RowIndex).Value.ToString

            s_year = fm.dgv_TimeTable.Item("DATA_DATE_Y", fm.dgv_TimeTable.CurrentCell.RowIndex).Value.ToString
            s_month = fm.dgv_TimeTable.Item("DATA_DATE_M", fm.dgv_TimeTable.CurrentCell.RowIndex).Value.ToString
            s_day = fm.dgv_TimeTable.Item("DATA_DATE_D", fm.dgv_TimeTable.CurrentCell.RowIndex).Value.ToString

            ' Both values are hours: h is the start hour and m is the end hour, taken from the
            ' first two characters of each "HH:mm" string.
            h = CInt(Mid(s_Time, 1, 2))
            m = CInt(Mid(e_Time, 1, 2))

            If h >= 24 Then
                ' Hours of 24 or more are folded back into a single day. For example, "25:30"
                ' gives "01" followed by Mid("25:30", 3, 3) = ":30", which is "01:30".
                s_Time = Strings.Right("0" & CStr(h - 24), 2) & Mid(s_Time, 3, 3)
            End If
            If m >= 24 Then
                e_Time = Strings.Right("0" & CStr(m - 24), 2) & Mid(e_Time, 3, 3)
            End If
            ' The folded time keeps the row's own date rather than the next day. Only the HH:mm
            ' text is used afterwards, so the date matters only where a one-minute shift crosses
            ' midnight.
            k_date = CDate(s_year & "/" & s_month & "/" & s_day & " " & s_Time)
            n_date = CDate(s_year & "/" & s_month & "/" & s_day & " " & e_Time)
            '------------------------------------------------------------------------------
            If ClassMain.cls_Config.StartTime1minus = True Then
                ' Shifting the start back one minute turns "00:00" into "23:59", because Format
                ' keeps only hours and minutes.
                k_date = k_date.AddMinutes(-1)
                s_Time = Format(k_date, "HH:mm")
            End If
            If ClassMain.cls_Config.EndTime1minus = True Then
                n_date = n_date.AddMinutes(-1)
                e_Time = Format(n_date, "HH:mm")
            End If
            ' Each end flag is applied on its own, so with both EndTime1minus and EndTime1plus set
            ' the end time comes back unchanged.
            If ClassMain.cls_Config.EndTime1plus = True Then
                n_date = n_date.AddMinutes(1)
                e_Time = Format(n_date, "HH:mm")
            End If
            '------------------------------------------------------------------------------
            txt_StartTime.Text = s_Time
            txt_EndTime.Text = e_Time

            ' The title is copied only when the dialog's checkbox is ticked. Otherwise txt_Title
            ' keeps its current text.
            If fm.chk_Title.Checked = True Then
                txt_Title.Text = fm.dgv_TimeTable.Item("clm_Title", fm.dgv_TimeTable.CurrentCell.RowIndex).Value.ToString
            Else

            End If
        Else
        End If
    End Sub


End Class
