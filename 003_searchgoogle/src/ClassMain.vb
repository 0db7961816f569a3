''' <summary>
''' Looks up one programme in a listing file and opens a Google search for its title. Main reads
''' FILE= and ID= from the command line into the shared cmd_ fields. It then builds the file path
''' with GetAssmblyDirecrtory and Get_UpDir_Path and loads every line into dv_Program through
''' Read_dv_Program. Finally it filters that view by ID and passes a search URL to Process.Start.
''' Each failure shows a message box and ends the run.
''' </summary>
Public Class ClassMain

    '========================================================================
    ' メイン処理
    '------------------------------------------------------------------------
    Public Shared cmd_FileName As String = ""
    Public Shared cmd_ID As String = ""
    Public Shared dv_Program As DataView = Nothing


    ''' <summary>
    ''' Read_dv_Program decodes the listing file with this encoding.
    ''' </summary>
    Shared enc_jis As System.Text.Encoding = _
    System.Text.Encoding.GetEncoding("Shift-JIS")

    Public Shared Sub Main()
        Dim Config_Flg As Boolean = False
        Try
            '----------------------------------------------------
            'コマンドラインの解析
            '----------------------------------------------------
            'ビジュアルスタイルを有効にします 
            System.Windows.Forms.Application.EnableVisualStyles()
            ' InStr matches anywhere in the argument, so "xconfig" also sets the flag. A later
            ' argument overwrites an earlier value, and Replace strips every "FILE=" or "ID=",
            ' e.g. "FILE=a.txt" gives "a.txt".
            For Each cmd As String In My.Application.CommandLineArgs
                If InStr(cmd, "config", CompareMethod.Binary) > 0 Then
                    Config_Flg = True
                End If
                If InStr(cmd, "FILE=", CompareMethod.Binary) > 0 Then
                    cmd_FileName = cmd.Replace("FILE=", "")
                End If
                If InStr(cmd, "ID=", CompareMethod.Binary) > 0 Then
                    cmd_ID = cmd.Replace("ID=", "")
                End If

            Next


            ' Both values are required; the config flag only picks which message ends the run when
            ' one is missing.
            If cmd_FileName = "" Or cmd_ID = "" Then
                If Config_Flg = False Then
                    MessageBox.Show("引数がないため処理を中断します", "取得エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                Else
                    MessageBox.Show("この機能に設定はありません", "確認", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If

            End If

            Dim path_Data_Epg As String = ""

            ' Get_UpDir_Path strips two directory levels, so an executable in C:\A\B\C reads
            ' C:\A\data\epg\<FILE>.
            path_Data_Epg = Get_UpDir_Path(GetAssmblyDirecrtory) & "\data\epg\" & cmd_FileName

            If IO.File.Exists(path_Data_Epg) = False Then
                MessageBox.Show("データがありません", "取得エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            '-----------------------------------------------------
            'Dataviewに取り込み
            dv_Program = Read_dv_Program(path_Data_Epg)

            ' Doubling single quotes keeps the ID a literal in the filter expression, e.g. O'K
            ' becomes 'O''K'.
            dv_Program.RowFilter = "ID = '" & cmd_ID.Replace("'", "''") & "'"

            ' Zero rows means no line of the file carries this ID.
            If dv_Program.Count = 0 Then
                MessageBox.Show("番組情報の取得に失敗しました", "番組情報取得エラー", _
                      MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                      MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            '----------------------------------------------------
            'Googleの検索に[TITLE]をセット
            Dim Prog_Title = dv_Program(0).Row("TITLE")
            ' EscapeDataString turns the title into UTF-8 percent escapes, & # + included, so it
            ' stays one query value; hl=ja sets the result page language.
            Dim Google_Seach_URL As String = "http://www.google.com/search?&hl=ja" & "&q=" & System.Uri.EscapeDataString(CStr(Prog_Title))
            '----------------------------------------------------

            System.Diagnostics.Process.Start(Google_Seach_URL, "")
        Catch ex As Exception
            ' Any exception raised in Main ends here with its message shown.
            MessageBox.Show(ex.Message, "例外エラー発生(Main)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Public Shared Function GetAssmblyDirecrtory() As String
        ' The path has no trailing separator, which Get_UpDir_Path relies on to strip whole
        ' directory names.
        Dim DirectoryPath As String = My.Application.Info.DirectoryPath.ToString
        Return DirectoryPath
    End Function
#Region "一つ上のディレクトリープロパティ"
    Public Shared Function Get_UpDir_Path(ByVal Path As String) As String
        Dim StrUpDir_Path As String = ""
        Try
            Dim strParent_Path As String = ""
            ' GetDirectoryName is applied twice, so two trailing components are removed. If it
            ' throws, a message is shown and "" is returned.
            strParent_Path = System.IO.Path.GetDirectoryName(Path)
            StrUpDir_Path = System.IO.Path.GetDirectoryName(strParent_Path)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(Get_UpDir_Path)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return StrUpDir_Path
    End Function
#End Region

#Region "Programデータ読み込み"
    '---------------------------------------------------------------------------
    ' プログラムデータの読み込み処理
    '---------------------------------------------------------------------------
    Public Shared Function Read_dv_Program(ByVal Path_Data_Epg As String) As DataView
        Dim objRow As DataRow
        ' Columns are filled by position; FILE_NAME comes from the file name and the other 20 from
        ' each line.
        Dim tb_Program As New DataTable
        Dim dv_Program As DataView = Nothing
        Try
            tb_Program.Columns.Add(New DataColumn("FILE_NAME", GetType(String)))
            tb_Program.Columns.Add(New DataColumn("ID", GetType(String)))
            tb_Program.Columns.Add(New DataColumn("CHANNEL_FILENAME", GetType(String)))
            tb_Program.Columns.Add(New DataColumn("CHANNEL_CODE", GetType(String)))
            tb_Program.Columns.Add(New DataColumn("DATA_DATE_Y", GetType(String)))
            tb_Program.Columns.Add(New DataColumn("DATA_DATE_M", GetType(String)))
            tb_Program.Columns.Add(New DataColumn("DATA_DATE_D", GetType(String)))
            tb_Program.Columns.Add(New DataColumn("START_TIME", GetType(String)))
            tb_Program.Columns.Add(New DataColumn("END_TIME", GetType(String)))
            tb_Program.Columns.Add(New DataColumn("TITLE", GetType(String)))
            tb_Program.Columns.Add(New DataColumn("SUB_TITLE", GetType(String)))
            tb_Program.Columns.Add(New DataColumn("DETAIL", GetType(String)))
            tb_Program.Columns.Add(New DataColumn("GENRE", GetType(String)))
            tb_Program.Columns.Add(New DataColumn("GENRE_SUB", GetType(String)))
            tb_Program.Columns.Add(New DataColumn("ENCHO_FLAG", GetType(String)))
            tb_Program.Columns.Add(New DataColumn("ICON_NEWENDREP", GetType(String)))
            tb_Program.Columns.Add(New DataColumn("ICON_OTHER", GetType(String)))
            tb_Program.Columns.Add(New DataColumn("URL", GetType(String)))
            tb_Program.Columns.Add(New DataColumn("IEPG_URL", GetType(String)))
            tb_Program.Columns.Add(New DataColumn("G_CODE", GetType(String)))
            tb_Program.Columns.Add(New DataColumn("MEMO", GetType(String)))

            Dim strFileLines() As String

            ' A missing file leaves the result Nothing.
            If IO.File.Exists(Path_Data_Epg) = True Then
                ' テキストファイル(Shift-JIS)を読み込む
                Using fs As New System.IO.FileStream(Path_Data_Epg, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Read)
                    Using sr As New System.IO.StreamReader(fs, enc_jis)
                        While sr.EndOfStream <> True
                            ' Split has no quoting, so a comma inside a field shifts later
                            ' columns. Example: file a.txt with line "12,x" gives
                            ' {"a.txt","12","x"}.
                            strFileLines = (System.IO.Path.GetFileName(Path_Data_Epg) & "," & sr.ReadLine()).Split(","c)
                            objRow = tb_Program.NewRow()
                            ' More values than the 21 columns throws; fewer leave the remaining
                            ' columns unset.
                            objRow.ItemArray = strFileLines
                            tb_Program.Rows.Add(objRow)
                        End While
                    End Using
                End Using
                ' The view is created only after every line loads, so any exception above returns
                ' Nothing.
                dv_Program = New DataView(tb_Program)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(Read_dv_Program)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return dv_Program
    End Function
#End Region

End Class
