Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormSearch
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm
    '---------------------------------------------------------------------------
    'コンポーネント
    '---------------------------------------------------------------------------
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Fields declared WithEvents let Handles clauses elsewhere in the partial class bind to them.
    ''' Assigning a new instance moves those handlers to it, and assigning Nothing detaches them.
    ''' </summary>
    Friend WithEvents pnl_Main As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents btn_Search As ComponentFactory.Krypton.Toolkit.KryptonButton
    ''' <summary>
    ''' KryptonComboBox wraps a standard ComboBox, so unless its DropDownStyle is DropDownList, Text
    ''' can hold typed text that is not one of its items, and SelectedIndex is then -1.
    ''' </summary>
    Friend WithEvents cmb_Keyword As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents cmb_Date As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents cmb_Genre As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    ''' <summary>
    ''' A radio button with AutoCheck on unchecks any sibling radio button in the same parent
    ''' container when it is checked, so if this button and rdb_WordMatch share a parent, at most
    ''' one of them is checked at a time.
    ''' </summary>
    Friend WithEvents rdb_Intelligent As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents rdb_WordMatch As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents cmb_Channel As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents lbl_Intelligent As ComponentFactory.Krypton.Toolkit.KryptonLabel
    ''' <summary>
    ''' Its Value is a Decimal kept between Minimum and Maximum; assigning a value outside that
    ''' range from code throws ArgumentOutOfRangeException rather than clamping, so read it with a
    ''' conversion and set it only within the range.
    ''' </summary>
    Friend WithEvents nud_Intelligent As ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown
    ''' <summary>
    ''' MaskCompleted reports whether every required mask position is filled, while Text includes or
    ''' leaves out prompt and literal characters according to TextMaskFormat; code that parses a
    ''' time from it should not assume a fixed length or format.
    ''' </summary>
    Friend WithEvents txt_EndTime As ComponentFactory.Krypton.Toolkit.KryptonMaskedTextBox
    Friend WithEvents txt_StartTime As ComponentFactory.Krypton.Toolkit.KryptonMaskedTextBox
    ''' <summary>
    ''' CheckedChanged fires whenever Checked changes, including assignments made from code, so
    ''' setting several of these check boxes while loading settings can run their handlers before
    ''' the form is fully set up.
    ''' </summary>
    Friend WithEvents chk_ReserveCheck As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chk_Repeat As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chk_End As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chk_New As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents btn_ChaseDel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents lbl_DataCount As System.Windows.Forms.Label
    Friend WithEvents chk_Detail As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chk_SubTitle As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chk_Title As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    ''' <summary>
    ''' A RichTextBox keeps plain Text and formatted Rtf separately; assigning Text replaces all
    ''' content and drops any formatting applied earlier.
    ''' </summary>
    Friend WithEvents txt_Description As System.Windows.Forms.RichTextBox
    Friend WithEvents chk_Favorite As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chk_PreDay As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cmb_GenreSub As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    ''' <summary>
    ''' Pages that are not selected are only hidden, so their controls keep their values;
    ''' SelectedIndexChanged fires for changes made by the user and by code alike.
    ''' </summary>
    Friend WithEvents tab_Search As System.Windows.Forms.TabControl
    Friend WithEvents tab_SearchMain As System.Windows.Forms.TabPage
    Friend WithEvents tab_Chase As System.Windows.Forms.TabPage
    Friend WithEvents tab_Main As System.Windows.Forms.TabControl
    Friend WithEvents tab_Program As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Being a DataGridView, it raises CellFormatting each time a displayed cell is painted, so
    ''' work done in such a handler repeats on every scroll and repaint.
    ''' </summary>
    Friend WithEvents dgr_Program As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents tab_Reserve As System.Windows.Forms.TabPage
    Friend WithEvents dgr_Reserved As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents pnl_SearchBox As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents gpb_Keyword As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' SplitterDistance must stay within the limits set by Panel1MinSize and Panel2MinSize for the
    ''' container's current size, so setting it before the form has its final size can fail or be
    ''' rejected.
    ''' </summary>
    Friend WithEvents spl_Main As System.Windows.Forms.SplitContainer
    Friend WithEvents spl_List As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' A ContextMenuStrip raises Opening before it is shown, where setting Cancel keeps it closed,
    ''' and SourceControl names the control it was opened from.
    ''' </summary>
    Friend WithEvents cms_Program As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cms_Reserved As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents lbl_Chase As System.Windows.Forms.Label
    ''' <summary>
    ''' SelectedIndex is -1 when nothing is selected, and SelectedItem is then Nothing, so code
    ''' reading the chosen entry must check for that first.
    ''' </summary>
    Friend WithEvents lst_Chase As System.Windows.Forms.ListBox
    Friend WithEvents tab_Favorite As System.Windows.Forms.TabPage
    Friend WithEvents btn_FavoriteDel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btn_FavoriteAdd As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents lst_Favorite As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl_Date As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel5 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbl_GenreSub As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbl_Genre As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbl_Channel As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbl_Time As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbl_Time2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    ''' <summary>
    ''' When a grid is data bound, each column shows the data source field named in its
    ''' DataPropertyName property, not a field that happens to match this variable's name.
    ''' </summary>
    Friend WithEvents FILE_NAME As DataGridViewTextBoxColumn
    Friend WithEvents ID As DataGridViewTextBoxColumn
    Friend WithEvents CHANNEL_FILENAME As DataGridViewTextBoxColumn
    Friend WithEvents CHANNEL_CODE As DataGridViewTextBoxColumn
    Friend WithEvents DATA_DATE_Y As DataGridViewTextBoxColumn
    Friend WithEvents DATA_DATE_M As DataGridViewTextBoxColumn
    Friend WithEvents DATA_DATE_D As DataGridViewTextBoxColumn
    ''' <summary>
    ''' An image column draws its DefaultCellStyle.NullValue when a cell holds Nothing or DBNull,
    ''' and by default that is an error image rather than an empty cell.
    ''' </summary>
    Friend WithEvents RESERVED_ICON As DataGridViewImageColumn
    Friend WithEvents YYYYMMDD As DataGridViewTextBoxColumn
    Friend WithEvents START_TIME As DataGridViewTextBoxColumn
    Friend WithEvents END_TIME As DataGridViewTextBoxColumn
    Friend WithEvents CHANNEL_NAME As DataGridViewTextBoxColumn
    Friend WithEvents TITLE As DataGridViewTextBoxColumn
    Friend WithEvents ICON_NEWENDREP As DataGridViewTextBoxColumn
    Friend WithEvents SUB_TITLE As DataGridViewTextBoxColumn
    Friend WithEvents DETAIL As DataGridViewTextBoxColumn
    Friend WithEvents GENRE As DataGridViewTextBoxColumn
    Friend WithEvents GENRE_SUB As DataGridViewTextBoxColumn
    Friend WithEvents ENCHO_FLAG As DataGridViewTextBoxColumn
    Friend WithEvents ICON_OTHER As DataGridViewTextBoxColumn
    Friend WithEvents URL As DataGridViewTextBoxColumn
    Friend WithEvents IEPG_URL As DataGridViewTextBoxColumn
    Friend WithEvents G_CODE As DataGridViewTextBoxColumn
    Friend WithEvents MEMO As DataGridViewTextBoxColumn
    Friend WithEvents R_ID As DataGridViewTextBoxColumn
    Friend WithEvents R_CHANNEL_CODE As DataGridViewTextBoxColumn
    Friend WithEvents R_RESERVED_ICON As DataGridViewImageColumn
    ''' <summary>
    ''' A check box cell's new value is committed only when the cell leaves edit mode, so
    ''' CellValueChanged does not fire on the click itself unless CommitEdit is called, for example
    ''' from CurrentCellDirtyStateChanged.
    ''' </summary>
    Friend WithEvents R_RUN_CHECK As ComponentFactory.Krypton.Toolkit.KryptonDataGridViewCheckBoxColumn
    Friend WithEvents R_START_DATE_Y As DataGridViewTextBoxColumn
    Friend WithEvents R_START_DATE_M As DataGridViewTextBoxColumn
    Friend WithEvents R_START_DATE_D As DataGridViewTextBoxColumn
    Friend WithEvents R_END_DATE_Y As DataGridViewTextBoxColumn
    Friend WithEvents R_END_DATE_M As DataGridViewTextBoxColumn
    Friend WithEvents R_END_DATE_D As DataGridViewTextBoxColumn
    Friend WithEvents R_LOOP_DATE As DataGridViewTextBoxColumn
    Friend WithEvents R_RESERVE_DAY As DataGridViewTextBoxColumn
    Friend WithEvents R_START_TIME As DataGridViewTextBoxColumn
    Friend WithEvents R_END_TIME As DataGridViewTextBoxColumn
    Friend WithEvents R_CHANNEL_NAME As DataGridViewTextBoxColumn
    Friend WithEvents R_TITLE As DataGridViewTextBoxColumn
    Friend WithEvents R_SUB_TITLE As DataGridViewTextBoxColumn
    Friend WithEvents R_DETAIL As DataGridViewTextBoxColumn
    Friend WithEvents R_FILE_NAME As DataGridViewTextBoxColumn
    Friend WithEvents R_COLOR As DataGridViewTextBoxColumn
    Friend WithEvents R_TUNER As DataGridViewTextBoxColumn
    Friend WithEvents R_PRIORITY As DataGridViewTextBoxColumn
    Friend WithEvents R_ENCHO_FLAG As DataGridViewTextBoxColumn
    Friend WithEvents R_RUN_FLAG As DataGridViewTextBoxColumn
    ''' <summary>
    ''' The order of these declarations has no effect on layout, z-order or tab order; those come
    ''' from property settings and the order in which controls are added to their parents.
    ''' </summary>
    Friend WithEvents R_MEMO As DataGridViewTextBoxColumn

    '---------------------------------------------------------------------------
    'フィールド
    '---------------------------------------------------------------------------

    '文字コード

    '検索結果
    Private dv_Genre_Sub As DataView

    '放送局一覧

    'ジャンル情報

    'ファイルパス

    'アイコン
    Private Icon_Bitmap As Bitmap

    'フォーム

    'チェイス

    'コンテキスト用
    Private mnu_Favorite As ToolStripMenuItem

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is created only when the designer adds a component that needs
        ' it, so it can be Nothing here and is checked first. It is skipped when disposing is
        ' False, because on the finalizer path other managed objects may already have been
        ' finalized.
        If disposing AndAlso components IsNot Nothing Then
            ' Disposing the container disposes each component that was added to it; controls
            ' placed on the form are not released here but through the base form's Dispose, which
            ' disposes its child controls.
            components.Dispose()
        End If
        ' This runs on both the disposing and the finalizer path, after the child components, so
        ' the base form always gets to release its own resources.
        MyBase.Dispose(disposing)
    End Sub
End Class
