Partial Class FormMain
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで必要です。"
    Friend WithEvents lbl_Time2 As System.Windows.Forms.Label

    Friend WithEvents txt_EndTime As System.Windows.Forms.MaskedTextBox

    Friend WithEvents txt_StartTime As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbl_Time As System.Windows.Forms.Label
    Friend WithEvents btn_Clear As System.Windows.Forms.Button
    Friend WithEvents lbl_Detail As System.Windows.Forms.Label
    Friend WithEvents cmb_Broadcast As System.Windows.Forms.ComboBox

    Friend WithEvents txt_Detail As System.Windows.Forms.TextBox

    Friend WithEvents dtp_Date As System.Windows.Forms.DateTimePicker

    Friend WithEvents lbl_Title As System.Windows.Forms.Label
    Friend WithEvents txt_Title As System.Windows.Forms.TextBox
    Friend WithEvents btn_Regist As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents rbo_Date As System.Windows.Forms.RadioButton
    Friend WithEvents rbo_Week As System.Windows.Forms.RadioButton
    Friend WithEvents cmb_Date1 As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Channel As System.Windows.Forms.Label
    Friend WithEvents cmb_Setting As System.Windows.Forms.ComboBox
    Friend WithEvents gb_ConfigSet As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_PreTime As System.Windows.Forms.Label
    Friend WithEvents lbl_Time3 As System.Windows.Forms.Label
    Friend WithEvents cmb_Genre As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Genre As System.Windows.Forms.Label
    Friend WithEvents cmb_Enc_type As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Enc_type As System.Windows.Forms.Label
    Friend WithEvents cmb_Channel_list As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_Disc As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Vrate As System.Windows.Forms.Label
    Friend WithEvents cmb_Vbitrate As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Auto_delete As System.Windows.Forms.Label
    Friend WithEvents cmb_Folder As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_Amode As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_Rec_priority As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Rec_priority As System.Windows.Forms.Label
    Friend WithEvents cmb_Vrate As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Disc As System.Windows.Forms.Label
    Friend WithEvents cmb_Auto_delete As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_BAudioAutoChapter As System.Windows.Forms.Label
    Friend WithEvents cmb_CM_Chapter As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_MagicChapter As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_MagicChapter As System.Windows.Forms.Label
    Friend WithEvents cmb_BAudioAutoChapter As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_Edge_left As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Edge_left As System.Windows.Forms.Label
    Friend WithEvents cmb_LVoice As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_LVoice As System.Windows.Forms.Label
    Friend WithEvents cmb_Dvdr As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Dvdr As System.Windows.Forms.Label
    Friend WithEvents lbl_CM_Chapter As System.Windows.Forms.Label
    Friend WithEvents btn_ConfigSetSave As System.Windows.Forms.Button
    Friend WithEvents btn_ConfigSetDel As System.Windows.Forms.Button
    Friend WithEvents btn_Config As System.Windows.Forms.Button
    Friend WithEvents lbl_BExec As System.Windows.Forms.Label
    Friend WithEvents chk_BExec As System.Windows.Forms.CheckBox
#End Region
End Class
