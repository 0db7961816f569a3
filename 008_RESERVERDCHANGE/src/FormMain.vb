' Holds the state of the main window of a Windows Forms program that reaches a recorder over HTTP:
' its address and login, request paths and headers, lookup tables and option lists, and the
' currently chosen value for each option. Field initializers run in declaration order when the
' form is built, before the constructor calls InitializeComponent. Dispose releases the designer's
' component container and then always hands off to the base form.
Imports System.Net
Imports System.Text
Imports System.Xml.Serialization
Imports System.Text.RegularExpressions

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormMain
    Inherits System.Windows.Forms.Form


#Region " 変数定義 "

    ''# 新規追加 記録設定用クラス
    Public cls_Config As New ClassConfig

    Public FileName As String       '' xmlファイル名
    ''' <summary>
    ''' Starts at 0, so any branch on the recorder model takes the value-0 path until something
    ''' assigns it.
    ''' </summary>
    Public Rd_Model As Integer = 0    '' RDの機種 　SONY VS Panasonic　で一部操作性が違う為
    Public Current_Channel As String = ""
    Public cmd_FileName As String = ""
    Public Genre As String = ""

    Public Current_Date As String = ""
    ''' <summary>
    ''' Stays Nothing until a time table is assigned, so readers must check for Nothing first.
    ''' </summary>
    Public dv_TimeTable As DataView = Nothing

    Public Reserve_Title As String = ""
    Public Start_Time As String = ""
    Public DPI As Double = 96.0   '' デフォルト

    ''# 新規追加 記録設定送信用webreq
    Private webreq As HttpWebRequest
    ''# 新規追加 記録設定用 逆シリアライズ用
    Private serializer As XmlSerializer
    ''# 新規追加 記録設定用　設定ファイル名
    Private ConfigFileName As String = ""


    Private RD_IP As String = ""
    Private RD_PORT As String = ""
    ''' <summary>
    ''' Built once, at construction, from the values RD_IP and RD_PORT hold at that moment (both
    ''' empty, giving ":"); later assignments to either field do not change it.
    ''' </summary>
    Private SERVER As String = RD_IP + ":" + RD_PORT
    Private RD_UserName As String = ""
    Private RD_Password As String = ""

    ''' <summary>
    ''' Every page name below starts with "/", so joining it to RootPath gives paths such as
    ''' "/reserve/b_rsv.htm".
    ''' </summary>
    Private RootPath As String = "/reserve"
    Private FileName1 As String = "/b_rsv.htm"
    Private FileName2 As String = "/reserve.htm"
    ''' <summary>
    ''' Ends in "?", so query parameters are appended directly, e.g. FileName3 plus "a=1" gives
    ''' "/b_rsvinfo.htm?a=1".
    ''' </summary>
    Private FileName3 As String = "/b_rsvinfo.htm?"
    Private FileName4 As String = "/rsvinfo.htm"
    Private pgno As String = ""
    Private rd_info As String = ""

    Private Auth As String = ""

    Private sock As System.Net.Sockets.Socket

    Private Accept As String = "image/gif, image/x-xbitmap, image/jpeg, image/pjpeg, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/x-shockwave-flash, application/x-ms-application, application/x-ms-xbap, application/vnd.ms-xpsdocument, application/xaml+xml, */*"
    Private Pragma As String = "no-cache"
    Private Cookie As String = "iepg_open_win=OFF"
    Private ContentType As String = " application/x-www-form-urlencoded"
    Private nc_count As Integer = 0

    Private Channel_Data As New Hashtable
    Private Week_Data As New Hashtable
    Private Define_Data As New Hashtable
    Private Genre_Data As New Hashtable


    Private ary_Genre As New ArrayList
    Private ary_Broadcast As New ArrayList
    Private ary_Channel_list As New ArrayList

    Private ary_Date1 As New ArrayList
    Private ary_Date_text As New ArrayList
    Private ary_BAutoChapter As New ArrayList
    Private ary_BDvdAutoChapter As New ArrayList
    Private ary_Aspect As New ArrayList
    Private ary_BVPerform As New ArrayList
    Private ary_BAudioAutoChapter As New ArrayList
    Private ary_Dvdr As New ArrayList

    Private ary_Auto_delete As New ArrayList
    Private ary_Vbitrate As New ArrayList
    Private ary_Folder As New ArrayList
    Private ary_Amode As New ArrayList
    Private ary_Rec_priority As New ArrayList
    Private ary_Vrate As New ArrayList
    Private ary_Disc As New ArrayList
    Private ary_Enc_type As New ArrayList
    Private ary_CM_Chapter As New ArrayList
    Private ary_MagicChapter As New ArrayList
    Private ary_Edge_left As New ArrayList
    Private ary_LVoice As New ArrayList

    Private ary_uva_ch_text As New ArrayList
    Private ary_uva_ch_value As New ArrayList
    Private ary_bsa_ch_text As New ArrayList
    Private ary_bsa_ch_value As New ArrayList
    Private ary_uvd_ch_text As New ArrayList
    Private ary_uvd_ch_value As New ArrayList
    Private ary_bsd_ch_text As New ArrayList
    Private ary_bsd_ch_value As New ArrayList
    Private ary_csd_ch_text As New ArrayList
    Private ary_csd_ch_value As New ArrayList
    Private ary_l1_ch_text As New ArrayList
    Private ary_l1_ch_value As New ArrayList
    Private ary_l2_ch_text As New ArrayList
    Private ary_l2_ch_value As New ArrayList
    Private ary_l3_ch_text As New ArrayList
    Private ary_l3_ch_value As New ArrayList

    Private m_genre_current As String = ""
    Private m_title_name As String = ""
    Private m_title_detail As String = ""
    Private m_encoder As String = ""
    ''' <summary>
    ''' The only current-value field below that does not start empty; it begins at "2".
    ''' </summary>
    Private m_maiyoubi_flg As String = "2"
    Private m_date_current As String = ""
    Private m_date1_current As String = ""
    Private m_media_current As String = ""
    Private m_vrate_current As String = ""
    Private m_amode_current As String = ""
    Private m_dvdr_current As String = ""
    Private m_lvoice_current As String = ""
    Private m_hrate_current As String = ""
    Private m_aspect_current As String = ""
    Private m_mutechapter_current As String = ""
    Private m_dvdchapter_current As String = ""
    Private m_mvchapter_current As String = ""
    Private m_magicchapter_current As String = ""
    Private m_cmchapter_current As String = ""
    Private m_edge_current As String = ""
    Private m_folder_current As String = ""
    Private m_t_link_current As String = ""
    Private m_auto_del_current As String = ""
    Private m_rec_priority_current As String = ""
    Private m_video_es_current As String = ""
    Private m_audio_es_current As String = ""
    Private m_sport_current As String = ""
    Private m_bcmedia_current As String = ""

    Private m_uva_ch_current As String = ""
    Private m_bsa_ch_current As String = ""
    Private m_uvd_ch_current As String = ""
    Private m_bsd_ch_current As String = ""
    Private m_csd_ch_current As String = ""
    Private m_l1_ch_current As String = ""
    Private m_l2_ch_current As String = ""
    Private m_l3_ch_current As String = ""

    ''' <summary>
    ''' The pattern and its last match are shared across methods, so m belongs to whichever method
    ''' last set it and must be read before another match replaces it.
    ''' </summary>
    Private r As Regex
    Private m As Match

    ''' <summary>
    ''' Both encodings are looked up by name as the form is built; if the runtime does not know a
    ''' name, GetEncoding throws and the form cannot be created.
    ''' </summary>
    Private enc_ascii As Encoding = Encoding.GetEncoding("ASCII")
    Private enc_jis As Encoding = Encoding.GetEncoding("Shift-JIS")


#End Region

#Region " 画面部品定義 "

    Private components As System.ComponentModel.IContainer

#End Region

    ''' <summary>
    ''' All field initializers above have already run when this body starts, so InitializeComponent
    ''' can use them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form は Dispose をオーバーライドして、コンポーネントの一覧をクリーンアップします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base Dispose runs even if releasing the components
        ' throws.
        Try
            ' components stays Nothing when the designer creates no components, so it is released
            ' only when it exists and only on an explicit dispose, not during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
