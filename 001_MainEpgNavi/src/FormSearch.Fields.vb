' Declares the search form's shared state (a Shift-JIS encoding, empty data views, lookup tables,
' empty path strings and two child forms), all created with each form instance.
#Region "Namespace Imports"
Imports System.Text
Imports ComponentFactory.Krypton.Toolkit
#End Region

Partial Public Class FormSearch
    Inherits KryptonForm

#Region "  Member Variable Declarations"
    Protected enc_jis As Encoding = Encoding.GetEncoding("Shift-JIS")
    Private dv_SearchProgram As DataView = New DataView
    Private dv_SearchReserved As DataView = New DataView
    Private dv_Channel As DataView = New DataView
    Private hash_Channel As Hashtable = New Hashtable
    ''' <summary>
    ''' A SortedList keeps entries ordered by key, unlike the Hashtable above.
    ''' </summary>
    Private hash_Genre As SortedList = New SortedList
    Private Path_Keyword_History As String = ""
    Private Path_Keyword_Favorite As String = ""
    Private Path_Program_Chase As String = ""

    Private frm_Keyword As FormKeyword = New FormKeyword
    Private frm_Chase As FormChase = New FormChase
    Private ary_ChaseList As ArrayList = New ArrayList

#End Region

    ''' <summary>
    ''' InitializeComponent creates the form's controls, so it must run before any control is
    ''' touched.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
