' Prepares the main guide window at startup and controls how it hides when minimized.
' FormMain_Load builds every data, master and plug-in path from the assembly directory and creates
' missing folders. It writes any missing master files from embedded resources and parses them into
' shared tables. It shows the setup dialogs when config.xml or user_channel.dat is missing, fills
' unset settings in cls_Config with defaults, and then starts background threads for guide
' download, recording fetch and the optional HTTP server. The shared paths stay empty strings
' until Load has run. WndProc reads WM_SIZE so that a minimized window can be hidden, depending on
' the task tray setting.
Imports System.Runtime.InteropServices
Imports System.Text
Imports ComponentFactory.Krypton.Toolkit
Imports System.reflection
Imports System.Drawing.Imaging
Imports System.Drawing.Bitmap
Imports System.IO
Imports System.Threading
Imports System.Data.SqlClient
Imports System.Net
Imports System.Net.Sockets
Imports System.Text.UTF8Encoding
Imports System.Security.Cryptography
Imports System.Xml
Imports System.Xml.Serialization
Partial Public Class FormMain
    Inherits KryptonForm
#Region " Windows フォーム デザイナで生成されたコード "
    Public WithEvents pnl_ProgramMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
#End Region
#Region "定数、変数宣言"
    ''' <summary>
    ''' These are the wParam values that Windows sends with WM_SIZE (message 5): 0 when restored, 1
    ''' when minimized and 2 when maximized. WndProc compares against them.
    ''' </summary>
    Private Shared SIZE_NOMAL As Integer = 0
    Private Shared SIZE_MINIMIZED As Integer = 1
    Private Shared SIZE_MAXIMIZED As Integer = 2
    Private Shared WM_SIZE As Integer = 5
    '各pathを表わす変数の宣言
#Region " other "
    Public Shared cls_Config As ClassConfig = New ClassConfig
    ''' <summary>
    ''' The grid scale is in pixels. OneHour_Width is computed once when the shared fields are first
    ''' set up, so 2 * 60 gives 120. Changing OneMin_Width later does not update OneHour_Width or
    ''' OneHour_Height.
    ''' </summary>
    Public Shared OneMin_Width As Integer = 2
    Public Shared OneHour_Width As Integer = OneMin_Width * 60
    Public Shared Channel_Height As Integer = 40
    Public Shared Channel_Width As Integer = 110
    Public Shared OneMin_Height As Integer = 2
    Public Shared OneHour_Height As Integer = OneMin_Height * 60
    ''' <summary>
    ''' These views start as Nothing, so any code that reads them before they are filled must check
    ''' for Nothing.
    ''' </summary>
    Public Shared dv_UserChannel As DataView = Nothing
    Public Shared dv_TodayProgram As DataView = Nothing
    Public Shared dv_TodayReserved As DataView = Nothing
    Public Shared Path_Data_Epg As String = ""
    Public Shared Path_Data_Rec As String = ""
    Public Shared CurrentWindowState As FormWindowState = FormWindowState.Normal
#End Region
#Region " path宣言 "
    ''' <summary>
    ''' Every path below stays "" until FormMain_Load fills it from the assembly directory.
    ''' </summary>
    Public Shared Path_Master_Area As String = ""
    Public Shared Path_Master_Channel As String = ""
    Public Shared Path_Master_Genre As String = ""
    Public Shared Path_Master_Genre_Main As String = ""
    Public Shared Path_Master_Genre_Sub As String = ""
    Public Shared Path_Master_Icon As String = ""
    Public Shared Path_Master_Tuner As String = ""
    Public Shared Path_Master_Tuner_Dir As String = ""
    Public Shared Path_Master_Header As String = ""
    Public Shared Path_Plugin_ActEpg As String = ""
    Public Shared Path_Plugin_ActRec As String = ""
    Public Shared Path_Plugin_GetEpg As String = ""
    Public Shared Path_Plugin_GetRec As String = ""
    Public Shared Path_Program_Chase As String = ""
    Public Shared Path_User_Channel As String = ""
    Public Shared Path_Config_Xml As String = ""
    Public Shared Path_Keyword_History As String = ""
    Public Shared Path_Keyword_Favorite As String = ""


#End Region
#Region " hash宣言 "
    Public Shared hash_ChannelName As New Hashtable
    '文字コードの宣言
    Public Shared enc_jis As Encoding = Encoding.GetEncoding("Shift-JIS")
    ''' <summary>
    ''' enc_jis is the encoding used when FormMain_Load writes the genre, tuner and header master
    ''' files from resources.
    ''' </summary>
    Public Shared enc_ascii As Encoding = Encoding.GetEncoding("ASCII")
#End Region
    Public Shared tbp_TabPage() As TabPage = Nothing
    Public Shared hash_Session As New Hashtable
    ''' <summary>
    ''' This public entry runs the same automatic guide fetch as the menu handler.
    ''' </summary>
    Public Sub GetEpg()
        GetEpg_Auto_Click()
    End Sub
#End Region
    '
    ' タスクトレイで使うためCursorから変更
    '
    Function LoadCursor(ByVal CursorFilePath As String) As Object
        ' This calls Win32 LoadImage with 2 (IMAGE_CURSOR) and &H10 (LR_LOADFROMFILE). Width and
        ' height of 0 keep the cursor file's own size, and the returned handle is wrapped in a
        ' WinForms Cursor.
        Dim hCursor As New IntPtr(LoadImage(Nothing, CursorFilePath, 2, 0, 0, &H10))
        Return New Cursor(hCursor)
    End Function
    ''' <summary>
    ''' Only WM_SIZE is examined, and every message still reaches the base handler. Any exception is
    ''' swallowed so that message handling never throws out of the window procedure.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        Try
            If m.Msg = WM_SIZE Then
                If m.WParam.ToInt32 = SIZE_NOMAL Then
                    Me.Visible = True
                    CurrentWindowState = FormWindowState.Normal
                ElseIf m.WParam.ToInt32 = SIZE_MINIMIZED Then
                    '最小化
                    '<<タスクトレイのチェックが入っているなら>>
                    If cls_Config.chk_TaskBar = False Then
                        ' When chk_TaskBar is False, minimizing hides the form, so it also leaves
                        ' the taskbar. CurrentWindowState is not changed on minimize, so it keeps
                        ' the last normal or maximized state for restoring.
                        Me.Visible = False
                    Else
                        Me.Visible = True
                    End If
                ElseIf m.WParam.ToInt32 = SIZE_MAXIMIZED Then
                    '最大化
                    Me.Visible = True
                    CurrentWindowState = FormWindowState.Maximized
                End If
                ' Any size change other than minimize forces the form visible again, including
                ' wParam values that the branches above do not handle.
                If m.WParam.ToInt32 <> SIZE_MINIMIZED Then
                    Me.Visible = True
                End If
            End If
            ' The base call must run after the checks, or resizing, painting and the default
            ' message processing would stop.
            MyBase.WndProc(m)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub FormMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Layout is suspended for the whole startup and resumed at the end of the Try block.
            Me.SuspendLayout()
            'タブ領域のコントロール
            Application.EnableVisualStyles()
            ' With InvariantCulture, the fixed patterns used later, such as "yyyy/MM/dd", produce
            ' the same text on every system locale.
            Application.CurrentCulture = System.Globalization.CultureInfo.InvariantCulture
            ' The vertical DPI of this window is read once into DPI. The Graphics object is
            ' disposed at once because only the number is kept.
            Dim g As Graphics = Graphics.FromHwnd(Me.Handle)
            DPI = g.DpiY
            g.Dispose()
            Me.SetStyle(ControlStyles.ResizeRedraw, True)
            Me.SetStyle(ControlStyles.DoubleBuffer, True)
            Me.SetStyle(ControlStyles.UserPaint, True)
            Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
            ' The help file is optional. HelpNamespace is set only when EpgNavi.chm sits beside
            ' the assembly.
            If File.Exists(ClassMain.GetAssmblyDirecrtory() + "\EpgNavi.chm") Then
                Me.HelpProvider1.HelpNamespace = ClassMain.GetAssmblyDirecrtory() + "\EpgNavi.chm"
            End If
            ' Folder paths end with a separator, so later code can append file names directly, as
            ' the header files below do.
            Path_Data_Epg = ClassMain.GetAssmblyDirecrtory() + "\data\epg\"
            Path_Data_Rec = ClassMain.GetAssmblyDirecrtory() + "\data\rec\"
            Path_Master_Area = ClassMain.GetAssmblyDirecrtory() + "\master\area\"
            Path_Master_Channel = ClassMain.GetAssmblyDirecrtory() + "\master\channel\"
            Path_Master_Genre = ClassMain.GetAssmblyDirecrtory() + "\master\genre\"
            Path_Master_Genre_Main = ClassMain.GetAssmblyDirecrtory() + "\master\genre\genre_main.dat"
            Path_Master_Genre_Sub = ClassMain.GetAssmblyDirecrtory() + "\master\genre\genre_sub.dat"
            Path_Master_Icon = ClassMain.GetAssmblyDirecrtory() + "\master\icon\"
            Path_Master_Tuner = ClassMain.GetAssmblyDirecrtory() + "\master\tuner\tuner.dat"
            Path_Master_Tuner_Dir = ClassMain.GetAssmblyDirecrtory() + "\master\tuner\"
            Path_Master_Header = ClassMain.GetAssmblyDirecrtory() + "\master\header\"
            ' A plug-in started by a path with "\" under Mono misses its own .exe.config, so these
            ' take the native separator.
            Path_Plugin_ActEpg = (ClassMain.GetAssmblyDirecrtory() + "\plugin\act_epg\").Replace("\", Path.DirectorySeparatorChar)
            Path_Plugin_ActRec = (ClassMain.GetAssmblyDirecrtory() + "\plugin\act_rec\").Replace("\", Path.DirectorySeparatorChar)
            Path_Plugin_GetEpg = (ClassMain.GetAssmblyDirecrtory() + "\plugin\get_epg\").Replace("\", Path.DirectorySeparatorChar)
            Path_Plugin_GetRec = (ClassMain.GetAssmblyDirecrtory() + "\plugin\get_rec\").Replace("\", Path.DirectorySeparatorChar)
            Path_User_Channel = ClassMain.GetAssmblyDirecrtory() + "\user_channel.dat"
            Path_Config_Xml = ClassMain.GetAssmblyDirecrtory() + "\config.xml"
            Path_Keyword_History = ClassMain.GetAssmblyDirecrtory() + "\keyword_history.txt"
            Path_Keyword_Favorite = ClassMain.GetAssmblyDirecrtory() + "\keyword_favorite.txt"
            Path_Program_Chase = ClassMain.GetAssmblyDirecrtory() + "\program_chase.txt"
            ' The folders that the guide, the settings and the plug-ins read are made when missing.
            For Each dir As String In New String() {Path_Data_Epg, Path_Data_Rec, Path_Master_Area, Path_Master_Channel, Path_Master_Icon, Path_Plugin_ActEpg, Path_Plugin_ActRec, Path_Plugin_GetEpg, Path_Plugin_GetRec}
                ClassMain.Check_DirectoryExists(dir, True)
            Next
            '
            ' タブを自作するための設定
            '
            Me.tab_Main.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
            ' With OwnerDrawFixed, each tab header is painted by TabControl_DrawItem instead of
            ' the default renderer.
            AddHandler Me.tab_Main.DrawItem, AddressOf TabControl_DrawItem
            '
            ' xmlファイル読込
            '
            If File.Exists(Path_Config_Xml) = False Then
                ' With no config.xml, FormStartup runs first. Cancel closes the main form and ends
                ' Load before anything else is set up.
                Dim startup = New FormStartup
                If startup.ShowDialog = Windows.Forms.DialogResult.Cancel Then Me.Close() : Exit Sub
                startup.Dispose()
            End If
            '
            ' ジャンル関連のフォルダ・ファイルを作成
            '
            If Directory.Exists(Path_Master_Genre) = False Then
                Directory.CreateDirectory(Path_Master_Genre)
            End If
            If File.Exists(Path_Master_Genre_Main) = False Then
                ' Append mode makes no difference here because the file is known to be missing.
                ' The embedded resource text is written as a new Shift-JIS file.
                Using sw As New StreamWriter(Path_Master_Genre_Main, True, enc_jis)
                    sw.WriteLine(My.Resources.genre_main)
                End Using
            End If
            If File.Exists(Path_Master_Genre_Sub) = False Then
                Using sw2 As New StreamWriter(Path_Master_Genre_Sub, True, enc_jis)
                    sw2.WriteLine(My.Resources.genre_sub)
                End Using
            End If

            '
            ' tuner関連のフォルダ・ファイルを作成
            '
            If Directory.Exists(Path_Master_Tuner_Dir) = False Then
                Directory.CreateDirectory(Path_Master_Tuner_Dir)
            End If
            If File.Exists(Path_Master_Tuner) = False Then
                Using sw3 As New StreamWriter(Path_Master_Tuner, True, enc_jis)
                    sw3.WriteLine(My.Resources.tuner)
                End Using
            End If

            '
            ' header関連のフォルダ・ファイルを作成
            '
            If Directory.Exists(Path_Master_Header) = False Then
                Directory.CreateDirectory(Path_Master_Header)
            End If
            If File.Exists(Path_Master_Header + "header_channel.dat") = False Then
                Using sw4 As New StreamWriter(Path_Master_Header + "header_channel.dat", True, enc_jis)
                    sw4.WriteLine(My.Resources.header_channel)
                End Using
            End If
            If File.Exists(Path_Master_Header + "header_time.dat") = False Then
                Using sw5 As New StreamWriter(Path_Master_Header + "header_time.dat", True, enc_jis)
                    sw5.WriteLine(My.Resources.header_time)
                End Using
            End If
            ' The files are parsed only after the seeding above, so each file exists. The genre
            ' and tuner files are split on commas and the header files on "=". genre_sub.dat is
            ' written but not parsed here.
            hash_Genre = ClassMain.File_Parser(Path_Master_Genre_Main, ",")
            hash_Tuner = ClassMain.File_Parser(Path_Master_Tuner, ",")
            hash_HeaderChannel = ClassMain.File_Parser_Hash(Path_Master_Header & "header_channel.dat", "=")
            hash_HeaderTime = ClassMain.File_Parser_Hash(Path_Master_Header & "header_time.dat", "=")
            '
            ' user_channel.datがない場合にconfigダイアログ呼び出し
            '
            If Check_Config() = True Then
                Dim config As FormConfig = New FormConfig
                config.cls_Config = cls_Config
                If config.ShowDialog() = DialogResult.Yes Then
                    '設定保存
                    serializer = New XmlSerializer(GetType(ClassConfig))
                    Using fs As New FileStream(Path_Config_Xml, FileMode.Create)
                        ' シリアル化し、XML ファイルに書き込む
                        serializer.Serialize(fs, cls_Config)
                    End Using
                    serializer = Nothing
                    MessageBox.Show("正常に保存しました。", "設定保存", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Else
                    Me.Close()
                    Exit Sub
                End If
                config.Dispose()
            End If
            ' A missing user_channel.dat opens the configuration dialog again, with the same
            ' save-or-close rule as above.
            If File.Exists(Path_User_Channel) = False Then
                Dim config_Channel As FormConfig = New FormConfig
                config_Channel.cls_Config = cls_Config
                If config_Channel.ShowDialog() = DialogResult.Yes Then
                    '設定保存
                    serializer = New XmlSerializer(GetType(ClassConfig))
                    Using fs As New FileStream(Path_Config_Xml, FileMode.Create)
                        ' シリアル化し、XML ファイルに書き込む
                        serializer.Serialize(fs, cls_Config)
                    End Using
                    serializer = Nothing
                    MessageBox.Show("正常に保存しました。", "設定保存", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Else
                    Me.Close()
                    Exit Sub
                End If
                config_Channel.Dispose()
            End If


            '
            '起動時設定適用
            '
            If cls_Config.int_WindowLocate_x >= 0 And cls_Config.int_WindowLocate_x <= Screen.PrimaryScreen.Bounds.Width _
                And cls_Config.int_WindowLocate_y >= 0 And cls_Config.int_WindowLocate_y <= Screen.PrimaryScreen.Bounds.Height Then
            Else
                cls_Config.int_WindowLocate_x = 100
                cls_Config.int_WindowLocate_y = 100
            End If
            Me.Location = New Point(cls_Config.int_WindowLocate_x, cls_Config.int_WindowLocate_y)
            If cls_Config.bln_WindowState = True Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Me.WindowState = FormWindowState.Normal
            End If
            ' In VB, comparing a string with Nothing is also True for "", and comparing a number
            ' with Nothing tests for 0. So empty fonts get the default font, and size 0 becomes 9.
            ' Colours are six-hex-digit strings.
            If cls_Config.fnt_Time = Nothing Then
                cls_Config.fnt_Time = "ＭＳ ゴシック"
            End If
            If cls_Config.nud_Time = Nothing Then
                cls_Config.nud_Time = 9
            End If
            If cls_Config.cbtn_Time = Nothing Then
                cls_Config.cbtn_Time = "000000"
            End If
            If cls_Config.fnt_Title = Nothing Then
                cls_Config.fnt_Title = "ＭＳ ゴシック"
            End If
            If cls_Config.nud_Title = Nothing Then
                cls_Config.nud_Title = 9
            End If
            If cls_Config.cbtn_Title = Nothing Then
                cls_Config.cbtn_Title = "0000FF"
            End If
            If cls_Config.fnt_Detail = Nothing Then
                cls_Config.fnt_Detail = "ＭＳ ゴシック"
            End If
            If cls_Config.nud_Detail = Nothing Then
                cls_Config.nud_Detail = 8
            End If
            If cls_Config.cbtn_Detail = Nothing Then
                cls_Config.cbtn_Detail = "AAAAAA"
            End If
            If cls_Config.fnt_TimeLabel = Nothing Then
                cls_Config.fnt_TimeLabel = "ＭＳ ゴシック"
            End If
            If cls_Config.nud_TimeLabel = Nothing Then
                cls_Config.nud_TimeLabel = 10
            End If
            If cls_Config.fnt_ChannelLabel = Nothing Then
                cls_Config.fnt_ChannelLabel = "ＭＳ ゴシック"
            End If
            If cls_Config.nud_ChannelLabel = Nothing Then
                cls_Config.nud_ChannelLabel = 10
            End If
            ' A recorded window size of 0 falls back to 800 x 600 here, before the size is applied
            ' below.
            If cls_Config.nud_WindowSizeWidth = Nothing Then
                cls_Config.nud_WindowSizeWidth = 800
            End If
            If cls_Config.nud_WindowSizeHeight = Nothing Then
                cls_Config.nud_WindowSizeHeight = 600
            End If
            If cls_Config.nud_WidthChannel = Nothing Then
                cls_Config.nud_WidthChannel = 110
            End If
            If cls_Config.nud_Width1min = Nothing Then
                cls_Config.nud_Width1min = 2
            End If
            If cls_Config.cbtn_TaskTrayFontColor = Nothing Then
                cls_Config.cbtn_TaskTrayFontColor = "000000"
            End If
            If cls_Config.txt_ReserveRunColor = Nothing Then
                cls_Config.txt_ReserveRunColor = "666666"
            End If
            If cls_Config.txt_TaskTrayBackColor = Nothing Then
                cls_Config.txt_TaskTrayBackColor = "DDFFFF"
            End If
            ' The recorded size is applied only when that option is on. If either side is under
            ' 100, both are reset. For example, 800 x 50 becomes 640 x 480.
            If cls_Config.rbo_WindowSizeRecord = True Then
                Me.Width = cls_Config.nud_WindowSizeWidth
                Me.Height = cls_Config.nud_WindowSizeHeight

                If Me.Width < 100 Or Me.Height < 100 Then
                    Me.Width = 640
                    Me.Height = 480
                End If

            End If

            ' InitConfig runs after all defaults are filled in, so it sees complete settings.
            InitConfig()
            If cls_Config.chk_StartupGetEpg = True Then
                ' In "once" mode, the code looks for today's yyMMdd*.dat files. Both branches exit
                ' after the first file, so only that file's write date decides the result.
                ' Directory.GetFiles does not guarantee any order. When no file matches, Download
                ' stays True and a fetch starts.
                If cls_Config.chk_StartupGetEpgOnce = True Then
                    Dim Download As Boolean = True
                    Dim prcList As ArrayList = New ArrayList
                    Dim prcPath() As String = Directory.GetFiles(Path_Data_Epg, Format(Now, "yyMMdd") & "*.dat")
                    'ArrayListに追加する
                    prcList.AddRange(prcPath)
                    For Each str As String In prcList
                        If Format(File.GetLastWriteTime(str), "yyMMdd") = Format(Now, "yyMMdd") Then
                            Download = False
                            Exit For
                        Else
                            Exit For
                        End If
                    Next
                    If Download = True Then
                        ' The Nothing check stops a second download thread from starting.
                        ' IsBackground means the thread will not keep the process alive after the
                        ' form closes.
                        If Down_Thread Is Nothing Then
                            Down_Thread = New Thread(AddressOf mnu_GetEpg_Auto_Thread)
                            Down_Thread.IsBackground = True
                            Down_Thread.Start()
                        End If
                    End If
                Else
                    If Down_Thread Is Nothing Then
                        Down_Thread = New Thread(AddressOf mnu_GetEpg_Auto_Thread)
                        Down_Thread.IsBackground = True
                        Down_Thread.Start()
                    End If
                End If
            End If
            ' Recording data is fetched on its own background thread under the same single-start
            ' guard.
            If cls_Config.chk_StartupGetRec = True Then
                If GetRec_Thread Is Nothing Then
                    GetRec_Thread = New Thread(AddressOf mnu_GetRec_Auto_Thread)
                    GetRec_Thread.IsBackground = True
                    GetRec_Thread.Start()
                End If
            End If
            ' The row header shares the program area's top and the column header shares its left,
            ' so their scales line up with the grid.
            pb_RowHeader.Top = pb_Program.Top
            pb_ColumnHeader.Left = pb_Program.Left

            If cls_Config.chk_HttpServer = True Then


                Dim hostName As String = Dns.GetHostName
                Dim ipAdrList As IPAddress() = Dns.GetHostAddresses(hostName)
                ' When no IP is configured, the first address DNS returns for this host is used
                ' and stored in cls_Config in memory.
                If cls_Config.txt_HttpIP = "" Then
                    For Each ipAdr As IPAddress In ipAdrList
                        cls_Config.txt_HttpIP = ipAdr.ToString
                        Exit For
                    Next
                End If


                ' The server thread starts only when both the IP and the port are set. The status
                ' bar then shows the start time and the URL built from them.
                If cls_Config.txt_HttpIP <> "" And cls_Config.txt_HttpPort <> "" Then
                    Web_Thread = New Thread(AddressOf Server)
                    Web_Thread.Name = "Server"
                    Web_Thread.IsBackground = True

                    Web_Thread.Start()

                    ToolStripStatusLabel1.Text = Format(Now, "yyyy/MM/dd HH:mm:ss") & "：HTTPサーバーを開始しました。http://" & cls_Config.txt_HttpIP & ":" & cls_Config.txt_HttpPort & "/"
                End If
            End If
            Me.ResumeLayout(False)

        Catch ex As Exception
            ' Any startup failure is logged under "FormMain_Load", and the form stays open with
            ' whatever had been set up before the error.
            ClassMain.Write_Error("FormMain_Load", ex.Message)
        End Try
    End Sub

End Class
