Partial Class frm_Simulador_Venda
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_CME_Saidas_FUF As System.Windows.Forms.TextBox
    Friend WithEvents lbl_CME_Saidas_FUF As System.Windows.Forms.Label
    Friend WithEvents lbl_UF As Label
    Friend WithEvents btn_UF As Button
    Friend WithEvents lab_UF As Label
    Friend WithEvents txt_UF As TextBox
    Friend WithEvents txt_Grade_Tributaria As TextBox
    Friend WithEvents lab_Grade_Tributaria As Label
    Friend WithEvents btn_Grade_Tributaria As Button
    Friend WithEvents lbl_Grade_Tributaria As Label
    Friend WithEvents btn_Executar As ToolStripButton
    Friend WithEvents lbl_VlMargem_Lucro_Minimo As Label
    Friend WithEvents lbl_VlMargem_Lucro As Label
    Friend WithEvents lbl_VlComissao As Label
    Friend WithEvents lbl_VlOutros As Label
    Friend WithEvents lbl_VlFrete As Label
    Friend WithEvents lbl_VlCofins As Label
    Friend WithEvents lbl_VlPis As Label
    Friend WithEvents lbl_VlIcms As Label
    Friend WithEvents lbl_VlCusto_Financeiro As Label
    Friend WithEvents txt_PrPreco_Minimo_Sugerido As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label49 As Label
    Friend WithEvents cmb_Preco_Sugerido As ComboBox
    Friend WithEvents lbl_VlIPI As Label
    Friend WithEvents txt_PrIPI As TextBox
    Friend WithEvents lab_PrIPI As Label
    Friend WithEvents lbl_VlIcmsST As Label
    Friend WithEvents txt_PrIcmsST As TextBox
    Friend WithEvents lab_PrIcmsST As Label
    Friend WithEvents lbl_VlPis_Credito As Label
    Friend WithEvents txt_PrPis_Credito As TextBox
    Friend WithEvents lab_PrPis_Credito As Label
    Friend WithEvents lbl_VlCofins_Credito As Label
    Friend WithEvents lab_PrCofins_Credito As Label
    Friend WithEvents txt_PrCofins_Credito As TextBox
    Friend WithEvents lbl_VlIcms_Credito As Label
    Friend WithEvents txt_PrIcms_Credito As TextBox
    Friend WithEvents lab_PrIcms_Credito As Label
    Friend WithEvents lab_PrMargem_ST As Label
    Friend WithEvents txt_PrMargem_ST As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents txt_PrReducao As TextBox
    Friend WithEvents Label26 As Label
End Class
