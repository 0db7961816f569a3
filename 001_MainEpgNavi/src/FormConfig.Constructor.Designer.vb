Partial Class FormConfig
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    Public Sub New()
        cls_Config = New ClassConfig()
        dv_Area = Nothing
        dv_Channel = Nothing
        dv_Genre = Nothing
        dv_Genre_Sub = Nothing
        Path_Plugin_ActEpg = ""
        Path_Plugin_ActRec = ""
        Path_Plugin_Getepg = ""
        Path_Plugin_Getrec = ""
        Path_Master_Genre_Main = ""
        Path_Master_Genre_Sub = ""
        enc_jis = System.Text.Encoding.GetEncoding("Shift-JIS")
        flg_Config_Change = False
        frm_ChannelEdit = New FormChannelEdit()
        hash_Genre = New System.Collections.SortedList()
        dv_UserChannel = Nothing
        ary_ChannelList = New System.Collections.ArrayList()
        InitializeComponent()
    End Sub

    Friend WithEvents pnl_Main As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents tab_Config As System.Windows.Forms.TabControl
    Friend WithEvents tab_Basic As System.Windows.Forms.TabPage
    Friend WithEvents tab_Plugin As System.Windows.Forms.TabPage
    Friend WithEvents tab_Display1 As System.Windows.Forms.TabPage
    Friend WithEvents tab_Action As System.Windows.Forms.TabPage
    Friend WithEvents clb_GetEpg As ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox
    Friend WithEvents fnt_Time As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents rbo_HHMM As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents rbo_MM As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents chk_TimeVisible As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chk_IconVisible As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents nud_Time As ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown
    Friend WithEvents cbtn_Time As ComponentFactory.Krypton.Toolkit.KryptonColorButton
    Friend WithEvents chk_DetailVisible As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chk_TimeBold As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents nud_ToolTipTime As ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown
    Friend WithEvents chk_ToolTip As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chk_Scroll As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents lbl_Tooltip As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbl_FileDelete1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbl_FileDelete2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents nud_FileDelete As ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown
    Friend WithEvents lbl_ChannelMaster As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbl_AreaMaster As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents tlp_ConfigMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbl_UserChannel As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents pnl_TabMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents btn_Cancel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btn_OK As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents pnl_Button As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents btn_ChannelAdd As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btn_ChannelDel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btn_ChannelDown As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btn_ChannelUp As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmb_AreaFile As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents clb_ActRec As ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox
    Friend WithEvents clb_ActEpg As ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox
    Friend WithEvents clb_GetRec As ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox
    Friend WithEvents lbl_PlugIn4 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbl_PlugIn3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbl_PlugIn2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbl_PlugIn5 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbl_PlugIn6 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbl_PlugIn As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents gpb_Program As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_Popup1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbl_Popup2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents nud_Popup As ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown
    Friend WithEvents fnt_Detail As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents nud_Detail As ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown
    Friend WithEvents cbtn_Detail As ComponentFactory.Krypton.Toolkit.KryptonColorButton
    Friend WithEvents chk_DetailBold As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents fnt_Title As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents nud_Title As ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown
    Friend WithEvents cbtn_Title As ComponentFactory.Krypton.Toolkit.KryptonColorButton
    Friend WithEvents chk_TitleBold As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents lbl_Title As ComponentFactory.Krypton.Toolkit.KryptonLabel
End Class
