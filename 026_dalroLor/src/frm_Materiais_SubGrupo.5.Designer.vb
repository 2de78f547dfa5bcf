Partial Class frm_Materiais_SubGrupo
	Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Centro_Custo_Cofins_Retido As TextBox
    Friend WithEvents lbl_Conta_Gerencial_Cofins_Retido As Label
    Friend WithEvents btn_Conta_Gerencial_Cofins_Retido As Button
    Friend WithEvents Label56 As Label
    Friend WithEvents txt_Conta_Gerencial_Cofins_Retido As TextBox
    Friend WithEvents lbl_Centro_Custo_Pis_Retido As Label
    Friend WithEvents btn_Centro_Custo_Pis_Retido As Button
    Friend WithEvents Label57 As Label
    Friend WithEvents txt_Centro_Custo_Pis_Retido As TextBox
    Friend WithEvents lbl_Conta_Gerencial_Pis_Retido As Label
    Friend WithEvents btn_Conta_Gerencial_Pis_Retido As Button
    Friend WithEvents Label58 As Label
    Friend WithEvents txt_Conta_Gerencial_Pis_Retido As TextBox
    Friend WithEvents pnl_Principal As Panel
    Friend WithEvents cmb_Ativo As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents txt_Classificacao As TextBox
    Friend WithEvents lbl_Centro_Custo_Venda_CMedio As Label
    Friend WithEvents btn_Centro_Custo_Venda_CMedio As Button
    Friend WithEvents Label16 As Label
    Friend WithEvents txt_Centro_Custo_Venda_CMedio As TextBox
    Friend WithEvents lbl_Conta_Gerencial_Venda_CMedio As Label
    Friend WithEvents btn_Conta_Gerencial_Venda_CMedio As Button
    Friend WithEvents Label19 As Label
    Friend WithEvents txt_Conta_Gerencial_Venda_CMedio As TextBox
    Friend WithEvents labelContaContabilDebito As Label
    Friend WithEvents lbl_ContaContabilDebito As Label
    Friend WithEvents btn_ContaContabilDebito As Button
    Friend WithEvents txt_ContaContabilDebito As TextBox
    Friend WithEvents LotePadrãoPorFilialToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AlmoxarifadoPadrãoPorFilialToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DescontoPorQuantidadeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents lblCentroCustoCompraDevolucao As Label
    Friend WithEvents btnCentroCustoVendaDevolucao As Button
    Friend WithEvents Label20 As Label
End Class
