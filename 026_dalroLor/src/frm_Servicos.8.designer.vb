Partial Class frm_Servicos
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Regra_Valor_INSS As System.Windows.Forms.Button
    Friend WithEvents txt_Regra_Valor_INSS As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents btn_Regra_Valor_IRRF As System.Windows.Forms.Button
    Friend WithEvents txt_Regra_Valor_IRRF As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents btn_Regra_Base_Calculo_IRRF As System.Windows.Forms.Button
    Friend WithEvents txt_Regra_Base_Calculo_IRRF As System.Windows.Forms.TextBox
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents txt_Filiais As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents gb_Dacon As System.Windows.Forms.GroupBox
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents cmb_Dacon_Tipo_Apuracao As System.Windows.Forms.ComboBox
    Friend WithEvents txt_Dacon_Codigo_Produto As System.Windows.Forms.TextBox
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents txt_Dacon_AlCofins As System.Windows.Forms.TextBox
    Friend WithEvents txt_Dacon_AlPis As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Dacon_Tipo_Debito_PisCofins As System.Windows.Forms.Label
    Friend WithEvents btn_Dacon_Tipo_Debito_PisCofins As System.Windows.Forms.Button
    Friend WithEvents txt_Dacon_Tipo_Debito_PisCofins As System.Windows.Forms.TextBox
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents lbl_Dacon_SitTributaria_PIS_COFINS_Saida As System.Windows.Forms.Label
    Friend WithEvents btn_Dacon_SitTributaria_PIS_COFINS_Saida As System.Windows.Forms.Button
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents txt_Dacon_SitTributaria_PIS_COFINS_Saida As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Dacon_Tipo_Credito_PisCofins As System.Windows.Forms.Label
    Friend WithEvents btn_Dacon_Tipo_Credito_PisCofins As System.Windows.Forms.Button
    Friend WithEvents txt_Dacon_Tipo_Credito_PisCofins As System.Windows.Forms.TextBox
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents lbl_Dacon_SitTributaria_PIS_COFINS_Entrada As System.Windows.Forms.Label
    Friend WithEvents btn_Dacon_SitTributaria_PIS_COFINS_Entrada As System.Windows.Forms.Button
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents txt_Dacon_SitTributaria_PIS_COFINS_Entrada As System.Windows.Forms.TextBox
    Friend WithEvents cmb_Dacon As System.Windows.Forms.ComboBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents lbl_Centro_Custo_Csll_Retido As System.Windows.Forms.Label
End Class
