Partial Class CaissonForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents AeC_GRIDS_Ls As As_CustomControl.AEC_GRID
    Friend WithEvents AeC_GRIDS_Bs As As_CustomControl.AEC_GRID
    Friend WithEvents GroupBoxH_2 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelH_Z As System.Windows.Forms.Label
    Friend WithEvents LabelH_Kbl As System.Windows.Forms.Label
    Friend WithEvents LabelH_Sfblr As System.Windows.Forms.Label
    Friend WithEvents LabelH_S As System.Windows.Forms.Label
    Friend WithEvents As_TextBoxH_Z As As_CustomControl.As_TextBox
    Friend WithEvents As_TextBoxH_Kbl As As_CustomControl.As_TextBox
    Friend WithEvents As_TextBoxH_Sfblr As As_CustomControl.As_TextBox
    Friend WithEvents As_TextBoxH_S As As_CustomControl.As_TextBox
    Friend WithEvents LabelH_H As System.Windows.Forms.Label
    Friend WithEvents As_TextBoxH_H As As_CustomControl.As_TextBox
    Friend WithEvents CheckBoxH_KHSw As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxH_HmKSw As System.Windows.Forms.CheckBox
    Friend WithEvents LabelF_Fs As System.Windows.Forms.Label
    Friend WithEvents LabelF_Fb As System.Windows.Forms.Label
    Friend WithEvents LabelF_Fh As System.Windows.Forms.Label
    Friend WithEvents As_TextBoxF_Fs As As_CustomControl.As_TextBox
    Friend WithEvents As_TextBoxF_Fb As As_CustomControl.As_TextBox
    Friend WithEvents As_TextBoxF_Fh As As_CustomControl.As_TextBox
    Friend WithEvents ComboBoxF_FTp As System.Windows.Forms.ComboBox
    Friend WithEvents LabelF_FTp As System.Windows.Forms.Label
    Friend WithEvents GroupBoxN_2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonN_SlTSw1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonN_SlTSw0 As System.Windows.Forms.RadioButton
    Friend WithEvents AeC_GRIDN_NZ As As_CustomControl.AEC_GRID
    Friend WithEvents As_TextBoxK_Sb As As_CustomControl.As_TextBox
    Friend WithEvents LabelK_Sb As System.Windows.Forms.Label
    Friend WithEvents GroupBoxS_4 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelS_LSumN As System.Windows.Forms.Label
    Friend WithEvents LabelS_LEWN As System.Windows.Forms.Label
    Friend WithEvents LabelS_LSum As System.Windows.Forms.Label
    Friend WithEvents LabelS_LEW As System.Windows.Forms.Label
    Friend WithEvents GroupBoxS_3 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelS_BSumN As System.Windows.Forms.Label
    Friend WithEvents LabelS_BEWN As System.Windows.Forms.Label
    Friend WithEvents LabelS_BSum As System.Windows.Forms.Label
    Friend WithEvents LabelS_BEW As System.Windows.Forms.Label
    Friend WithEvents LabelN_LTN As System.Windows.Forms.Label
    Friend WithEvents LabelN_LT As System.Windows.Forms.Label
    Friend WithEvents AeC_GRIDN_LT As As_CustomControl.AEC_GRID
End Class
