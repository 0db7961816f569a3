' Declares the controls and private state of a configuration form built on the Krypton toolkit's
' KryptonForm, and declares no methods. The controls are held in WithEvents fields, so handlers in
' the class can attach to them with Handles clauses. Alongside the controls sit a public
' ClassConfig instance, an XmlSerializer, several DataViews, path strings, string arrays, a change
' flag, a FormChannelEdit reference, a SortedList and an ArrayList. Every field here starts as
' Nothing or False until other members of the class assign it.
Imports System
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Text
Imports System.Collections
Imports System.Data

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FormConfig
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' The container is Nothing until it is assigned, so calling Dispose on it before then would
    ''' throw a NullReferenceException.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Because this and the other control fields are WithEvents, assigning a new control to one of
    ''' them moves every Handles-clause handler to the new instance and detaches it from the old
    ''' one.
    ''' </summary>
    Friend WithEvents chk_ActEpgGetRec As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cmb_GetEpgDays As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents KryptonLabel5 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel4 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents chk_StartupGetEpgOnce As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents gpb_MouseCursor As System.Windows.Forms.GroupBox
    Friend WithEvents chk_MouseCursor As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents lbl_ReservedClick As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cmb_ReservedClick As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents tab_ActionPro As System.Windows.Forms.TabPage
    Friend WithEvents chk_HttpServer As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents gpb_HttpServer As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_ActionPro As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cmb_HttpIp As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents lbl_HttpPort As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbl_HttpIp As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel6 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents nud_HttpTimeOut As ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown
    Friend WithEvents lbl_Password As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txt_HttpPassword As System.Windows.Forms.TextBox
    Friend WithEvents txt_HttpPort As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The grid and the eight text-box column fields below it are separate objects, and a column
    ''' appears in a grid only after it is added to that grid's Columns collection.
    ''' </summary>
    Friend WithEvents dgr_ChannelMaster As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents CHANNEL_NAME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CHANNEL_FILENAME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CHANNEL_CODE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AREA_FILENAME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AREA_CODE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CHANNEL_NUM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents REMOCON_CODE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents URL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gpb_Twitter As System.Windows.Forms.GroupBox
    Friend WithEvents txt_TwitterID As System.Windows.Forms.TextBox
    Friend WithEvents KryptonLabel7 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel8 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel9 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel10 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents chk_Twitter As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txt_TwitterPost As System.Windows.Forms.TextBox
    Friend WithEvents KryptonLabel11 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txt_TwitterPassword As System.Windows.Forms.TextBox
    Friend WithEvents nud_Twitter As ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown
    Friend WithEvents KryptonLabel12 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel13 As ComponentFactory.Krypton.Toolkit.KryptonLabel

    '設定項目クラス呼び出し
    Public cls_Config As ClassConfig

    'XMLシリアライズ
    Private serializer As System.Xml.Serialization.XmlSerializer

    'データビュー
    Private dv_Area As DataView
    ''' <summary>
    ''' A DataView filters and sorts the rows of its underlying DataTable without copying them, so
    ''' edits made through these views change the table itself.
    ''' </summary>
    Private dv_Channel As DataView
    Private dv_Genre As DataView
    Private dv_Genre_Sub As DataView

    '検索パス
    Private Path_Plugin_ActEpg As String
    Private Path_Plugin_ActRec As String
    Private Path_Plugin_Getepg As String
    Private Path_Plugin_Getrec As String
    Private Path_Master_Genre_Main As String
    Private Path_Master_Genre_Sub As String
    ''' <summary>
    ''' This field is declared without a value, so encoding or decoding through it before it is
    ''' assigned raises a NullReferenceException.
    ''' </summary>
    Private enc_jis As Encoding

    '配列
    'エリアファイル
    Private AreaFile() As String
    ''' <summary>
    ''' Arrays declared with empty parentheses are Nothing rather than zero-length, so reading
    ''' AreaCode.Length before the array is assigned throws instead of returning 0.
    ''' </summary>
    Private AreaCode() As String
    'プラグインファイル
    Private GetEpg_Path() As String
    Private GetEpg_Desctiption() As String
    Private ActEpg_Path() As String
    Private ActEpg_Desctiption() As String
    Private GetRec_Path() As String
    Private GetRec_Desctiption() As String
    Private ActRec_Path() As String
    ''' <summary>
    ''' ReDim Preserve on any of these arrays while it is still Nothing creates a new array, so the
    ''' first growth needs no special case; for example, ReDim Preserve ActRec_Desctiption(0) yields
    ''' one element that holds Nothing.
    ''' </summary>
    Private ActRec_Desctiption() As String

    ''チェックフラグ
    Private flg_Config_Change As Boolean

    'チャンネル編集フォーム
    Private frm_ChannelEdit As FormChannelEdit

    'ハッシュテーブルのジャンルメインリスト
    Private hash_Genre As SortedList
    'データビュー
    Private dv_UserChannel As DataView
    'チャンネルリスト
    Private ary_ChannelList As ArrayList

End Class
