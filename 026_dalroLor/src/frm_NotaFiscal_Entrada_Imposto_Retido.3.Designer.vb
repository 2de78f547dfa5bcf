Partial Class frm_NotaFiscal_Entrada_Imposto_Retido
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_PIS As System.Windows.Forms.TextBox
    Friend WithEvents btn_Cofins As System.Windows.Forms.Button
    Friend WithEvents txt_Cofins As System.Windows.Forms.TextBox
    Friend WithEvents btn_IRRF As System.Windows.Forms.Button
    Friend WithEvents txt_IRRF As System.Windows.Forms.TextBox
    Friend WithEvents lbl_TabelaCTB As System.Windows.Forms.Label
    Friend WithEvents btn_TabelaCTB As System.Windows.Forms.Button
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents txt_TabelaCTB As System.Windows.Forms.TextBox
    Friend WithEvents btn_CSLL As System.Windows.Forms.Button
    Friend WithEvents txt_CSLL As System.Windows.Forms.TextBox
    Friend WithEvents gb_PIS_COFINS_CSLL As System.Windows.Forms.GroupBox
    Friend WithEvents txt_VlPIS As System.Windows.Forms.TextBox
    Friend WithEvents txt_VlCofins As System.Windows.Forms.TextBox
    Friend WithEvents txt_VlCSLL As System.Windows.Forms.TextBox
    Friend WithEvents txt_Aliquota_PIS As System.Windows.Forms.TextBox
    Friend WithEvents txt_Aliquota_Cofins As System.Windows.Forms.TextBox
    Friend WithEvents txt_Aliquota_CSLL As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents gb_INSS_ISSQN_IRRF As System.Windows.Forms.GroupBox
    Friend WithEvents txt_Imposto_IRRF As System.Windows.Forms.TextBox
    Friend WithEvents txt_VlINSS As System.Windows.Forms.TextBox
    Friend WithEvents txt_VlISSQN As System.Windows.Forms.TextBox
    Friend WithEvents txt_VlIRRF As System.Windows.Forms.TextBox
    Friend WithEvents txt_Aliquota_INSS As System.Windows.Forms.TextBox
    Friend WithEvents txt_Aliquota_ISSQN As System.Windows.Forms.TextBox
    Friend WithEvents txt_Aliquota_IRRF As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
End Class
