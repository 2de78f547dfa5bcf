Partial Class frm_Financeiro_Agrupamento_Fatura
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Executar As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_FrPagto As System.Windows.Forms.Label
    Friend WithEvents btn_FrPagto As System.Windows.Forms.Button
    Friend WithEvents txt_FrPagto As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtInicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtFinal As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents gb_Pesquisar As System.Windows.Forms.GroupBox
    Friend WithEvents gb_Geracao_Boleto As System.Windows.Forms.GroupBox
    Friend WithEvents X_ReImpressao As System.Windows.Forms.RadioButton
    Friend WithEvents txt_Convenio As System.Windows.Forms.TextBox
    Friend WithEvents lab_Convenio As System.Windows.Forms.Label
    Friend WithEvents X_Novo As System.Windows.Forms.RadioButton
    Friend WithEvents btn_Convenio As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbl_Convenio As System.Windows.Forms.Label
    Friend WithEvents txt_NrCopias As System.Windows.Forms.TextBox
    Friend WithEvents txt_NrNosso_Numero As System.Windows.Forms.TextBox
    Friend WithEvents lab_NrNosso_Numero As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_DtVencimento As System.Windows.Forms.TextBox
    Friend WithEvents lab_DtVencimento As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents lbl_VlTotal_Geral As System.Windows.Forms.Label
    Friend WithEvents lab_FrPagto_Boleto As System.Windows.Forms.Label
    Friend WithEvents txt_Carteira_Boleto As System.Windows.Forms.TextBox
    Friend WithEvents lab_Carteira_Boleto As System.Windows.Forms.Label
    Friend WithEvents btn_Carteira_Boleto As System.Windows.Forms.Button
    Friend WithEvents lbl_FrPagto_Boleto As System.Windows.Forms.Label
    Friend WithEvents lbl_Carteira_Boleto As System.Windows.Forms.Label
    Friend WithEvents btn_FrPagto_Boleto As System.Windows.Forms.Button
    Friend WithEvents txt_FrPagto_Boleto As System.Windows.Forms.TextBox
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents tab_Titulos As System.Windows.Forms.TabControl
    Friend WithEvents tab_Pedidos As System.Windows.Forms.TabPage
    Friend WithEvents lab_Metodo_Agrupamento As System.Windows.Forms.Label
    Friend WithEvents cmb_Metodo_Agrupamento As System.Windows.Forms.ComboBox
    Friend WithEvents txt_DtEmissao As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents gb_Juros_Multa As System.Windows.Forms.GroupBox
    Friend WithEvents txt_PrMulta_Mensal As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label

End Class
