' Declares the state of the main form and its construction and teardown. The fields hold the
' designer's controls, the connection settings and HTTP header strings used to reach pages under
' the "/reserve" path, lookup tables, and paired text and value lists that back the combo boxes.
' Every field is initialized when the form is constructed, before InitializeComponent runs, so the
' class's methods share this state through fields rather than parameters. The constructor builds
' the controls, and Dispose releases the component container before the base form.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Xml.Serialization
Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports System.Text.RegularExpressions
Imports System.Runtime.InteropServices

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormMain
	Inherits System.Windows.Forms.Form


#Region "変数定義"

#Region "コンポ-ネント"
	'Windows フォーム デザイナーで必要です。
	Private components As System.ComponentModel.IContainer
	Friend WithEvents cmb_BAutoChapter As System.Windows.Forms.ComboBox
	Friend WithEvents lbl_BAutoChapter As System.Windows.Forms.Label
	Friend WithEvents cmb_BDvdAutoChapter As System.Windows.Forms.ComboBox
	Friend WithEvents lbl_BDvdAutoChapter As System.Windows.Forms.Label
	Friend WithEvents cmb_Aspect As System.Windows.Forms.ComboBox
	Friend WithEvents lbl_Aspect As System.Windows.Forms.Label
	Friend WithEvents lbl_BVPerform As System.Windows.Forms.Label
	Friend WithEvents cmb_BVPerform As System.Windows.Forms.ComboBox
	Friend WithEvents btn_GetRD As System.Windows.Forms.Button
	Friend WithEvents btn_Mail As System.Windows.Forms.Button
	Friend WithEvents txt_MailBody As System.Windows.Forms.TextBox
	Friend WithEvents cmb_MailTo As System.Windows.Forms.ComboBox
	Friend WithEvents btn_MailAdd As System.Windows.Forms.Button
	Friend WithEvents btn_MailSend As System.Windows.Forms.Button
	Friend WithEvents lbl_MailTo As System.Windows.Forms.Label
	Friend WithEvents lbl_MailBody As System.Windows.Forms.Label
	Friend WithEvents btn_RegistList As System.Windows.Forms.Button
	Friend WithEvents btn_ReserveList As System.Windows.Forms.Button
#End Region

#Region "コンボボックスの内容(テキスト)"
	''' <summary>
	''' Public fields are readable and writable from other classes, so their values can change
	''' outside this form.
	''' </summary>
	Public Get_Flag As Boolean = False
	Public cls_Config As ClassConfig = New ClassConfig
	Public FileName As String
	Public Rd_Model As Integer = 0
	Public Current_Channel As String = ""
	Public Current_ChannelCD As String = ""
	Public Change_Tuner As Boolean = False
	Public Genre As String = ""
	''' <summary>
	''' Starts at 96, the standard Windows logical DPI, until another value is assigned.
	''' </summary>
	Public DPI As Double = 96
	Dim webreq As HttpWebRequest
	Dim serializer As XmlSerializer
	''' <summary>
	''' Stays Nothing until assigned, so any reader must check for Nothing first.
	''' </summary>
	Public dv_Reserved As System.Data.DataView = Nothing
	Dim Reserve_OK As Boolean = False
	Dim ConfigFileName As String = ""
	Dim RD_IP As String = ""
	Dim RD_PORT As String = ""                  'RD_接続ポート
	''' <summary>
	''' Field initializers run in declaration order, so this is built from the two empty strings
	''' above and equals ":". Later changes to RD_IP or RD_PORT do not update it.
	''' </summary>
	Dim SERVER As String = RD_IP & ":" & RD_PORT
	Dim RD_UserName As String = ""
	Dim RD_Password As String = ""
	Dim RootPath As String = "/reserve"         '予約のトップフォルダ
	Dim FileName1 As String = "/b_rsv.htm"      'アクセスファイル名_1
	Dim FileName2 As String = "/reserve.htm"    'アクセスファイル名_2
	''' <summary>
	''' Ends in "?0&amp;", so anything appended to it joins the query string as further parameters.
	''' </summary>
	Dim FileName3 As String = "/b_rsvinfo.htm?0&"  'アクセスファイル名_3
	Dim FileName4 As String = "/rsvinfo.htm"    'アクセスファイル名_4
	Dim pgno As String = ""                     '一覧表示ファイル名
	Dim rd_info As String = ""                  'rd_infoタグの内容
	Dim Auth As String = ""                     '認証ヘッダ
	Dim sock As Socket = Nothing
	''' <summary>
	''' Three literals are joined into one Accept header value when the form is constructed.
	''' </summary>
	Dim Accept As String = "image/gif, image/x-xbitmap, image/jpeg, image/pjpeg, " _
						& "application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/x-shockwave-flash, " _
						& "application/x-ms-application, application/x-ms-xbap, application/vnd.ms-xpsdocument, application/xaml+xml, */*"
	Dim Pragma As String = "no-cache"           'キャッシュをもつproxy入れてるとき
	Dim Cookie As String = "iepg_open_win=OFF"  'cookie回避
	Dim ContentType As String = " application/x-www-form-urlencoded"
	Dim nc_count As Integer = 0
#End Region


#Region "予約データ"
	''' <summary>
	''' Every table starts empty and is filled only by code that assigns into it.
	''' </summary>
	Dim Channel_Data As Hashtable = New Hashtable
	Dim Channel_Get_RD_Data As Hashtable = New Hashtable
	Dim Week_Data As Hashtable = New Hashtable
	Dim Define_Data As Hashtable = New Hashtable
	Dim Genre_Data As Hashtable = New Hashtable
	Dim Combo_Data As Hashtable = New Hashtable
#End Region

#Region "コンボボックスの内容(テキスト)"
	''' <summary>
	''' Each display-text list here has a list of the same name with a "_value" suffix in the next
	''' region.
	''' </summary>
	Dim ary_Date1 As ArrayList = New ArrayList
	Dim ary_Enc_type As ArrayList = New ArrayList
	Dim ary_Broadcast As ArrayList = New ArrayList
	Dim ary_Channel_list As ArrayList = New ArrayList
	Dim ary_Genre As ArrayList = New ArrayList
	Dim ary_Rec_priority As ArrayList = New ArrayList
	Dim ary_Auto_delete As ArrayList = New ArrayList
	Dim ary_Disc As ArrayList = New ArrayList
	Dim ary_Folder As ArrayList = New ArrayList
	Dim ary_Vrate As ArrayList = New ArrayList
	Dim ary_Vbitrate As ArrayList = New ArrayList
	Dim ary_Amode As ArrayList = New ArrayList
	Dim ary_Aspect As ArrayList = New ArrayList
	Dim ary_Dvdr As ArrayList = New ArrayList
	Dim ary_LVoice As ArrayList = New ArrayList
	Dim ary_Edge_left As ArrayList = New ArrayList
	Dim ary_BAutoChapter As ArrayList = New ArrayList
	Dim ary_MagicChapter As ArrayList = New ArrayList
	Dim ary_CM_Chapter As ArrayList = New ArrayList
	Dim ary_BVPerform As ArrayList = New ArrayList
	Dim ary_BAudioAutoChapter As ArrayList = New ArrayList
	Dim ary_BDvdAutoChapter As ArrayList = New ArrayList
#End Region

#Region "コンボボックスの内容(値)"
	Dim ary_Date1_value As ArrayList = New ArrayList
	Dim ary_Enc_type_value As ArrayList = New ArrayList
	Dim ary_Broadcast_value As ArrayList = New ArrayList
	Dim ary_Channel_list_value As ArrayList = New ArrayList
	Dim ary_Genre_value As ArrayList = New ArrayList
	Dim ary_Rec_priority_value As ArrayList = New ArrayList
	Dim ary_Auto_delete_value As ArrayList = New ArrayList
	Dim ary_Disc_value As ArrayList = New ArrayList
	Dim ary_Folder_value As ArrayList = New ArrayList
	Dim ary_Vrate_value As ArrayList = New ArrayList
	Dim ary_Vbitrate_value As ArrayList = New ArrayList
	Dim ary_Amode_value As ArrayList = New ArrayList
	Dim ary_Aspect_value As ArrayList = New ArrayList
	Dim ary_Dvdr_value As ArrayList = New ArrayList
	Dim ary_LVoice_value As ArrayList = New ArrayList
	Dim ary_Edge_left_value As ArrayList = New ArrayList
	Dim ary_BAutoChapter_value As ArrayList = New ArrayList
	Dim ary_MagicChapter_value As ArrayList = New ArrayList
	Dim ary_CM_Chapter_value As ArrayList = New ArrayList
	Dim ary_BVPerform_value As ArrayList = New ArrayList
	Dim ary_BAudioAutoChapter_value As ArrayList = New ArrayList
	Dim ary_BDvdAutoChapter_value As ArrayList = New ArrayList
#End Region

	''' <summary>
	''' Channel lists come in text and value pairs, one pair for each prefix below.
	''' </summary>
	Dim ary_uva_ch_text As ArrayList = New ArrayList
	Dim ary_uva_ch_value As ArrayList = New ArrayList

	Dim ary_bsa_ch_text As ArrayList = New ArrayList
	Dim ary_bsa_ch_value As ArrayList = New ArrayList

	Dim ary_uvd_ch_text As ArrayList = New ArrayList
	Dim ary_uvd_ch_value As ArrayList = New ArrayList

	Dim ary_bsd_ch_text As ArrayList = New ArrayList
	Dim ary_bsd_ch_value As ArrayList = New ArrayList

	Dim ary_csd_ch_text As ArrayList = New ArrayList
	Dim ary_csd_ch_value As ArrayList = New ArrayList

	Dim ary_l1_ch_text As ArrayList = New ArrayList
	Dim ary_l1_ch_value As ArrayList = New ArrayList

	Dim ary_l2_ch_text As ArrayList = New ArrayList
	Dim ary_l2_ch_value As ArrayList = New ArrayList

	Dim ary_l3_ch_text As ArrayList = New ArrayList
	Dim ary_l3_ch_value As ArrayList = New ArrayList

	Dim WRecFlag As Boolean = False
	Dim TitleLength As Integer = 0
	Dim ComboPath As String = ""
	''' <summary>
	''' A single Regex and Match are shared by the class's methods, so each use replaces what the
	''' last one left.
	''' </summary>
	Dim r As Regex
	Dim m As Match
	''' <summary>
	''' Both encodings are looked up once when the form is constructed, and every method reuses
	''' them.
	''' </summary>
	Dim enc_ascii As Encoding = Encoding.GetEncoding("ASCII")
	Dim enc_jis As Encoding = Encoding.GetEncoding("Shift-JIS")

	''' <summary>
	''' For example, an executable named App.exe gives "&lt;directory&gt;\App.ReserveList", with the
	''' directory coming from ClassMain.GetAssmblyDirecrtory.
	''' </summary>
	Dim Reserve_List As String = ClassMain.GetAssmblyDirecrtory() & "\" & Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".ReserveList"

#End Region

#Region " コード"

	''' <summary>
	''' Field initializers run before this body, so every field above is set before the controls are
	''' created.
	''' </summary>
	Public Sub New()
		InitializeComponent()
	End Sub

	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		' The Finally block makes the base form's Dispose run even if components.Dispose throws.
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

#End Region

End Class
