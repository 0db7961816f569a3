' Prepares the search form when it loads. It loads the user channels, genres and keyword and chase
' lists into combo boxes and shared fields, builds the reserved and program views, and binds them
' to the two grids. Genre sub rows are read before Read_Genre, and both views are built before any
' grid is bound. The grid handlers stop constraint errors from being thrown and show a blank image
' where an image cell holds DBNull.
Option Explicit On

Imports System.Data.OleDb
Imports System.IO

Imports Main.EpgNavi.ClassMain
Imports Main.EpgNavi.GlobalVariable

Partial Public Class FormSearch
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region " パーツ定義 "
#End Region

#Region " DataGridViewのエラー設定 "
    ''' <summary>
    ''' Only a ConstraintException is silenced; any other data error keeps the grid's default
    ''' handling.
    ''' </summary>
    Private Sub dgr_Program_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgr_Program.DataError

        Try
            If TypeOf e.Exception Is System.Data.ConstraintException Then
                e.ThrowException = False
            End If
        Catch ex As Exception

        End Try

    End Sub

    ' Mono paints an image cell holding DBNull (a row with no RESERVED_ICON) by converting it to
    ' an image, which throws and ends the program, and draws a missing-image cross for Nothing;
    ' such a cell shows a blank image.
    Private Sub dgr_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgr_Program.CellFormatting, dgr_Reserved.CellFormatting
        ' Static, so a single 1x1 bitmap is created once and reused for every cell in both grids.
        Static blank As Image = New Bitmap(1, 1)
        ' Only image-typed cells holding DBNull are replaced; text cells and real images format
        ' normally.
        If e.Value Is DBNull.Value AndAlso e.DesiredType Is GetType(Image) Then
            e.Value = blank
            e.FormattingApplied = True
        End If
    End Sub
#End Region

#Region " FormSearch_Load "
    Private Sub FormSearch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            Application.EnableVisualStyles()

            'ちらつき軽減
            '※ダブルバッファリングを有効にする
            Me.SetStyle(ControlStyles.ResizeRedraw Or _
                        ControlStyles.DoubleBuffer Or _
                        ControlStyles.UserPaint Or _
                        ControlStyles.AllPaintingInWmPaint, True)
            ' Each path is the assembly directory plus a fixed name, so a directory "C:\App" gives
            ' "C:\App\keyword_history.txt".
            Path_Keyword_History = ClassMain.GetAssmblyDirecrtory() & "\keyword_history.txt"
            Path_Keyword_Favorite = ClassMain.GetAssmblyDirecrtory() & "\keyword_favorite.txt"
            Path_Program_Chase = ClassMain.GetAssmblyDirecrtory() & "\program_chase.txt"

            'ユーザーチャンネル
            Me.Read_Channel()
            'ジャンル
            dv_Genre_Sub = Read_dv_Genre_Sub()
            Me.Read_Genre()

            Me.Read_KeywordHistory()
            Me.Read_KeywordFavorite()
            Me.Read_Chase()

            'テーブル物理作成
            dv_SearchReserved = ReMake_dv_Reserved()
            dv_SearchProgram = ReMake_dv_Program()

            ' When the program view could not be built, both grids stay unbound and the count
            ' label keeps its old text.
            If dv_SearchProgram Is Nothing = True Then Exit Sub

            ' Nulls display and are stored as Nothing; CellFormatting then swaps DBNull image
            ' values for the blank bitmap.
            dgr_Program.DefaultCellStyle.NullValue = Nothing
            dgr_Program.DefaultCellStyle.DataSourceNullValue = Nothing
            dgr_Program.DataSource = dv_SearchProgram

            dgr_Reserved.DefaultCellStyle.NullValue = Nothing
            dgr_Reserved.DefaultCellStyle.DataSourceNullValue = Nothing
            dgr_Reserved.DataSource = dv_SearchReserved

            'DataCount
            lbl_DataCount.Text = dgr_Program.RowCount.ToString & "件"

        Catch ex As Exception
            ' A failure at any step skips all later steps and is only logged under this method's
            ' name.
            Call ClassMain.Write_Error("FormSearch_Load", ex.Message)
        End Try

    End Sub
#End Region

#Region " Read_Channel "
    Private Sub Read_Channel()
        Try

            'コード変換用
            dv_Channel = ClassMain.Read_dv_UserChannel(GetAssmblyDirecrtory() & "\user_channel.dat")

            Me.cmb_Channel.Items.Clear()
            ' The leading empty item gives the user a way to select no channel.
            Me.cmb_Channel.Items.Add("")

            For i As Integer = 0 To dv_Channel.Count - 1
                ' The first row for each CHANNEL_CODE wins and later duplicates are skipped. A
                ' code whose name is blank after trimming still enters hash_Channel but gets no
                ' combo item.
                If hash_Channel(dv_Channel(i)("CHANNEL_CODE")) Is Nothing = True Then
                    hash_Channel.Add(dv_Channel(i)("CHANNEL_CODE"), dv_Channel(i)("CHANNEL_NAME"))
                    If dv_Channel(i)("CHANNEL_NAME").ToString.Trim <> "" Then
                        cmb_Channel.Items.Add(dv_Channel(i)("CHANNEL_NAME"))
                    End If
                End If
            Next

        Catch ex As Exception
            Call ClassMain.Write_Error("Read_Channel", ex.Message)
        End Try
    End Sub
#End Region

#Region " Read_Genre "
    Private Sub Read_Genre()
        Try

            ' hash_Genre is replaced by the parsed file, and its keys become the genre choices
            ' after an empty first item.
            hash_Genre = ClassMain.File_Parser(GetAssmblyDirecrtory() & "\master\genre\genre_main.dat", ",")

            Me.cmb_Genre.Items.Clear()
            Me.cmb_Genre.Items.Add("")

            For Each key As String In hash_Genre.Keys
                If key.Trim <> "" Then cmb_Genre.Items.Add(key)
            Next

        Catch ex As Exception
            Call ClassMain.Write_Error("Read_Genre", ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the genre combo from genre_main.dat in the same way as Read_Genre, logging errors
    ''' under its own name.
    ''' </summary>
    Private Sub Read_GenreSub()
        Try

            hash_Genre = ClassMain.File_Parser(GetAssmblyDirecrtory() & "\master\genre\genre_main.dat", ",")

            Me.cmb_Genre.Items.Clear()
            Me.cmb_Genre.Items.Add("")

            For Each key As String In hash_Genre.Keys
                If key.Trim <> "" Then cmb_Genre.Items.Add(key)
            Next

        Catch ex As Exception
            Call ClassMain.Write_Error("Read_GenreSub", ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a view with one row per line of genre_sub.dat, holding three string columns: main
    ''' genre, sub genre and colour.
    ''' </summary>
    Private Function Read_dv_Genre_Sub() As DataView
        Dim dt_Data As New DataTable
        Dim dr_Data As DataRow
        Dim dv_Data As DataView = Nothing
        Dim sAry As Array

        Try


            dt_Data.Columns.Add(New DataColumn("GENRE_MAIN", GetType(String)))
            dt_Data.Columns.Add(New DataColumn("GENRE_SUB", GetType(String)))
            dt_Data.Columns.Add(New DataColumn("COLOR_SUB", GetType(String)))

            Using fs_index As New FileStream(GetAssmblyDirecrtory() & "\master\genre\genre_sub.dat", FileMode.OpenOrCreate, FileAccess.Read)
                Using sr_index As New StreamReader(fs_index, enc_jis)
                    Do While sr_index.EndOfStream = False

                        '1行読み込み
                        Dim Data As String = sr_index.ReadLine

                        ' Fields map to columns in order, so "a,b,c" fills GENRE_MAIN, GENRE_SUB
                        ' and COLOR_SUB. Fewer fields leave the later columns at their defaults.
                        ' More than three fields throw, so the error is logged.
                        sAry = Data.Split(",")
                        dr_Data = dt_Data.NewRow
                        dr_Data.ItemArray = sAry
                        dt_Data.Rows.Add(dr_Data)

                    Loop
                End Using
            End Using

            dv_Data = New DataView(dt_Data)

        Catch ex As Exception
            Call ClassMain.Write_Error("Read_dv_Genre_Sub", ex.Message)
        End Try

        ' The view is created only after the whole file has been read, so any failure returns
        ' Nothing.
        Return dv_Data
    End Function

#End Region

End Class
