' Declares the state of the program's main Krypton-styled window: data views, lookup tables,
' drawing pens, brushes and fonts, message strings, worker threads with their completion
' delegates, child forms and a TCP listener. Some collections are created along with the form and
' others start as Nothing, so code that reads them must know which is which. The shared PictureBox
' fields can be reached through the class name. Dispose releases the designer's component
' container before handing off to the base form.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.EventArgs
Imports System.Collections
Imports System.Collections.Generic
Imports System.Xml.XPath
Imports System.Net.Sockets

Imports Main.EpgNavi.FormConfig
Imports System.Security.Cryptography


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormMain
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    Private serializer As System.Xml.Serialization.XmlSerializer ' シリアル化するオブジェクトを作成するクラスのインスタンスを作成する Serializerとはシリアル化
    Dim i As Integer
    Dim j As Integer
    Dim k As Integer

    'Data Table / Data View
    Public dv_Area As DataView
    ''' <summary>
    ''' Public DataViews can be filtered and sorted by other classes without changing the tables
    ''' underneath; until they are assigned they are Nothing.
    ''' </summary>
    Public dv_Channel As DataView
    Public dv_GenreSub As DataView
    Public dv_Program As DataView
    Public dv_Reserved As DataView
    Dim TargetDay As String
    Dim Search_Mode As Boolean
    Dim Week_Mode As Boolean
    Public DPI As Integer

    ' init.xml
    Private hash_Genre As SortedList
    ''' <summary>
    ''' Only hash_Icon is created here, so it starts as an empty table, while hash_Genre and
    ''' hash_Tuner stay Nothing until something assigns them.
    ''' </summary>
    Private hash_Icon As New Hashtable
    Private hash_Tuner As SortedList

    ' hash
    Private hash_HeaderChannel As Hashtable
    ''' <summary>
    ''' Neither header table is created here, so both are Nothing until assigned.
    ''' </summary>
    Private hash_HeaderTime As Hashtable


    ' Array
    Private ary_ChannelCode As New ArrayList
    Private ary_Keyword As New ArrayList
    Private ary_SearchHitID As New ArrayList
    Private ary_ChaseList As New ArrayList

    'Color
    Private line_black As Color
    Private line_white As Color
    Private line_blue As Color
    Private line_red As Color

    ' Auto Height Change
    Private Const WM_SYSKEYDOWN As Integer = &H104 'ホットキーの通知メッセージ
    Private Const VK_DOWN As Integer = 40 '下向き矢印キーの仮想キーコード
    ''' <summary>
    ''' WM_SYSKEYDOWN with wParam VK_DOWN is the message Windows sends for Alt+Down. SendMessage
    ''' delivers it synchronously to hWnd and returns that window's result. The ANSI entry point is
    ''' bound, and every argument is an Integer.
    ''' </summary>
    Private Declare Function SendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal MSG As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    ''' <summary>
    ''' Binds the ANSI LoadImageA, so lpsz is marshalled as an ANSI string, and the returned handle
    ''' comes back as an Integer.
    ''' </summary>
    Public Declare Function LoadImage Lib "user32" Alias "LoadImageA" (ByVal hInst As Integer, ByVal lpsz As String, ByVal un1 As Integer, ByVal n1 As Integer, ByVal n2 As Integer, ByVal un2 As Integer) As Integer

    ' ProgramPicturebox
    Public Shared pb_Program As PictureBox
    Dim img_Program As Image

    ' Tab
    Private m_TabPageCount As Integer

    ' ColumnHeader
    Public Shared pb_ColumnHeader As PictureBox
    Dim img_ColumnHeader As Image

    ' RowHeader
    Public Shared pb_RowHeader As PictureBox
    Dim img_RowHeader As Image

    '***** Menu *****
    Private mnu_GetEpgPlugin() As System.Windows.Forms.ToolStripMenuItem
    Private mnu_GetRecPlugin() As System.Windows.Forms.ToolStripMenuItem
    Private mnu_ActEpgPlugin() As System.Windows.Forms.ToolStripMenuItem
    Private mnu_ActRecPlugin() As System.Windows.Forms.ToolStripMenuItem
    Private mnu_ChannelURL As System.Windows.Forms.ToolStripMenuItem
    Private mnu_Favorite As System.Windows.Forms.ToolStripMenuItem
    Private SelectedEpgMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private SelectedRecMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private SelectedRecMenuItemName As String
    Private Icon_Bitmap As Bitmap

    ' ****** Reserved ****
    Dim pb_TimeLine As System.Windows.Forms.PictureBox
    Dim pb_RecData() As PictureBox
    Dim tip_RecData() As ToolTip
    Dim CurrentID As String
    Dim CurrentChannel As Integer
    Dim CurrentRetangle1 As Integer
    Dim CurrentRetangle2 As Integer
    Dim CurrentRetangle3 As Integer
    Dim CurrentRetangle4 As Integer
    Dim Currenthour_start As String
    Dim CurrentTitle As String
    Dim CurrentFile As String
    Dim CurrentDay As String
    Dim Current_Channel As String
    Dim Current_Date As String
    Dim pb_CurrentReserved As System.Windows.Forms.PictureBox

    ' ****** Config ****
    Dim FormLoad_Flag As Boolean = True
    Dim cfg_TimeFont As String
    Dim cfg_TimeFontSize As Integer
    Dim cfg_TimeFontBold As Boolean
    Dim cfg_TimeFontColor As String
    Dim cfg_TitleFont As String
    Dim cfg_TitleFontSize As Integer
    Dim cfg_TitleFontBold As Boolean
    Dim cfg_TitleFontColor As String
    Dim cfg_DetailFont As String
    Dim cfg_DetailFontSize As Integer
    Dim cfg_DetailFontBold As Boolean
    Dim cfg_DetailFontColor As String
    Dim cfg_TimeVisible As Boolean
    Dim cfg_IconVisible As Boolean

    ' ***** Program **** 
    Dim pen_Program As System.Drawing.Pen
    Dim brs_Program As Brush
    Dim brs_Time As Brush
    Dim fnt_Time As System.Drawing.Font
    Dim brs_Title As Brush
    Dim fnt_Title As System.Drawing.Font
    Dim brs_Detail As Brush
    Dim fnt_Detail As System.Drawing.Font

    ' ***** Time *****
    Dim pen_BeforeSelect As System.Drawing.Pen
    Dim pen_CurrentSelect As System.Drawing.Pen
    Dim brs_TimeHeader As Brush
    Dim brs_TimeHeaderBack As Brush
    Dim fnt_TimeHeader As System.Drawing.Font

    ' ***** Channel *****
    Dim brs_ChannelHeader As Brush
    Dim fnt_ChannelHeader As System.Drawing.Font

    Dim Pens As System.Drawing.Pen
    Dim Flag_MouseDown As Boolean

    Dim Program_MouseOver As Boolean

    ' Scroll Point
    Public ScrollPt As Point

    Dim Move_Count As Integer

    Dim str_ToolTip As String

    ' Form_Main
    Dim mes_NetError As String
    Dim mes_NannelError As String
    Dim mes_ProgramError As String
    Dim mes_DaysError As String
    Dim mes_DayChange As String
    Dim mes_ReserveOpen As String
    Dim mes_GetRd As String
    Dim mes_GetComplete As String
    Dim mes_AppClose As String

    ''' <summary>
    ''' Each field can hold one worker thread; nothing is started here.
    ''' </summary>
    Dim Down_Thread As Threading.Thread
    Dim GetRec_Thread As Threading.Thread
    Dim ActRec_Thread As Threading.Thread
    Dim ActEpg_Thread As Threading.Thread

    ' Form
    Public frm_Search As New FormSearch
    Public frm_Notify As New FormNotify
    Public frm_Calendar As New FormCalendar
    Dim frm_Chase As New FormChase

    'StructScroll
    Public Scroll_Point As Point
    Public Distance_Scroll_Point As Point
    ''' <summary>
    ''' One Dim declares both counters as Integer, and both start at zero.
    ''' </summary>
    Dim Timer_Count, Timer_Count2 As Integer

    ' ***** Crypto *****
    Dim session As String

    Dim Web_Thread As System.Threading.Thread
    ''' <summary>
    ''' As a Const, its value is embedded into any code that references it, so changing it requires
    ''' rebuilding those callers.
    ''' </summary>
    Public Const CryptoKey As String = "YOUR_CRYPTO_KEY"

    ' ****** Delegate ******
    Public dlg_GetEpg As New GetEpgDelegate(AddressOf GetEpg)
    Dim dlg_DownFinish As New DownFinishDelegate(AddressOf Down_Finish)
    Dim dlg_GetRecFinish As New GetRecFinishDelegate(AddressOf GetRecFinish)
    Dim dlg_ActEpgFinish As New ActEpgFinishDelegate(AddressOf ActEpgFinish)
    Dim dlg_ActRecFinish As New ActRecFinishDelegate(AddressOf ActRecFinish)

    '*** OpenTuner用
    Dim listener As TcpListener

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The designer's components are disposed only on the explicit Dispose path (disposing
        ' True) and only when the container exists. The base form is disposed in every case.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets handlers attach to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents spl_ColumnHeader As System.Windows.Forms.SplitContainer
    Friend WithEvents pnl_ColumnHeader As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents kpl_HeaderLeft As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents pnl_Main As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents btn_Reload As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents mnu_Reload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Help As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

End Class
