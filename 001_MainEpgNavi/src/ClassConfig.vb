' Holds the program's settings as public fields, each starting at a default value that stays in
' force until other code assigns it. The class has no methods, so nothing here loads, saves or
' checks these values; any range or format rule must be kept by the code that writes them.
Option Explicit On

Public Class ClassConfig

#Region "Configクラス"

#Region "変数"

    Public bln_WindowState As Boolean = False

    ''' <summary>
    ''' Colour values are six hexadecimal digits with no prefix character, stored as strings rather
    ''' than numbers.
    ''' </summary>
    Public cbtn_Detail As String = "AAAAAA"
    Public cbtn_TaskTrayFontColor As String = "000000"
    Public cbtn_Time As String = "000000"
    Public cbtn_Title As String = "0000FF"

    Public chk_ActEpgGetRec As Boolean = False
    Public chk_ChannelLabel As Boolean = True
    Public chk_ChannelLabelBR As Boolean = True
    Public chk_DetailBold As Boolean = False
    Public chk_DetailVisible As Boolean = True
    Public chk_FinishMessage As Boolean = True
    Public chk_IconVisible As Boolean = True
    Public chk_MouseCursor As Boolean = True
    Public chk_Scroll As Boolean = True
    Public chk_ScrollInertia As Boolean = False
    Public chk_StartupGetEpg As Boolean = False
    Public chk_StartupGetEpgOnce As Boolean = False
    Public chk_StartupGetRec As Boolean = False
    Public chk_TaskBar As Boolean = True
    Public chk_TaskTray As Boolean = True
    Public chk_TimeBold As Boolean = False
    Public chk_TimeLabel As Boolean = True
    Public chk_TimeVisible As Boolean = True
    Public chk_TitleBold As Boolean = True
    Public chk_ToolTip As Boolean = True

    Public cmb_GetEpgDays As Integer = 8
    ''' <summary>
    ''' Click choices are stored as the option text itself, not as an index.
    ''' </summary>
    Public cmb_ProgramClick As String = "何もしない"
    Public cmb_ReservedClick As String = "何もしない"

    Public fnt_ChannelLabel As String = "ＭＳ ゴシック"
    Public fnt_Detail As String = "ＭＳ ゴシック"
    Public fnt_Time As String = "ＭＳ ゴシック"
    Public fnt_TimeLabel As String = "ＭＳ ゴシック"
    Public fnt_Title As String = "ＭＳ ゴシック"

    ''' <summary>
    ''' The window position starts at 100,100 and the size at 800 by 600, as set just below.
    ''' </summary>
    Public int_WindowLocate_x As Integer = 100
    Public int_WindowLocate_y As Integer = 100

    Public nud_AutoDataGet As Integer = 0
    Public nud_ChannelLabel As Integer = 10
    Public nud_Detail As Integer = 8
    Public nud_FileDelete As Integer = 0
    Public nud_Popup As Integer = 0
    ''' <summary>
    ''' Opacity settings are whole numbers, not fractions.
    ''' </summary>
    Public nud_ReserveOpacity As Integer = 64
    Public nud_TaskTrayOpacity As Integer = 90
    Public nud_TaskTrayPopup As Integer = 10000
    Public nud_Time As Integer = 9
    Public nud_TimeLabel As Integer = 10
    Public nud_Title As Integer = 9
    Public nud_ToolTipDelTime As Integer = 5000
    Public nud_ToolTipTime As Integer = 500
    Public nud_Width1min As Integer = 2
    Public nud_WidthChannel As Integer = 110
    Public nud_WindowSizeHeight As Integer = 600
    Public nud_WindowSizeWidth As Integer = 800

    Public Plugin_ActEpg As String = "search_google.exe"
    Public Plugin_ActRec As String = ""
    Public Plugin_GetEpg As String = "Get_RdStyle.exe"
    Public Plugin_GetRec As String = ""

    ''' <summary>
    ''' In each option pair below, exactly one member starts True. No code here keeps that rule, so
    ''' whoever sets one member must clear its partner.
    ''' </summary>
    Public rbo_FormStyle2007 As Boolean = False
    Public rbo_FormStyleSystem As Boolean = True
    Public rbo_HHMM As Boolean = False
    Public rbo_MM As Boolean = True
    Public rbo_TabMulti As Boolean = True
    Public rbo_TabScroll As Boolean = False
    Public rbo_ViewTypeColumn As Boolean = True
    Public rbo_ViewTypeRow As Boolean = False
    Public rbo_WindowSizeRecord As Boolean = True
    Public rdo_WindowSizeFix As Boolean = False

    Public txt_ReserveRunColor As String = "666666"
    Public txt_ScheduleGet As String = ""
    Public txt_TaskTrayBackColor As String = "DDFFFF"

    ''' <summary>
    ''' The HTTP settings are off by default. The address and port are kept as text, so they are not
    ''' parsed or range-checked here.
    ''' </summary>
    Public chk_HttpServer As Boolean = False
    Public txt_HttpIP As String = "192.168.0.1"
    Public txt_HttpPort As String = "8080"
    Public txt_HttpPassword As String = "1234"
    Public nud_HttpTimeout As Integer = 300

    Public chk_Twitter As Boolean = False
    Public nud_Twitter As Integer = 0
    Public txt_TwitterID As String = ""
    Public txt_TwitterPassword As String = ""
    ''' <summary>
    ''' The post template keeps its %-marked tokens, such as %SH and %TITLE, as written; this class
    ''' performs no substitution.
    ''' </summary>
    Public txt_TwitterPost As String = "録画なう：%SH:%SM～%EH:%EM %CH『%TITLE %SUB_TITLE』"

#End Region

#End Region

End Class
