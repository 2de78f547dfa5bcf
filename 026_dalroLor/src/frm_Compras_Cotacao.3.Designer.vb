Partial Class frm_Compras_Cotacao
	Inherits System.Windows.Forms.Form

	Friend WithEvents txt_Frete As System.Windows.Forms.TextBox
	Friend WithEvents lbl_PrEntrega As System.Windows.Forms.Label
	Friend WithEvents btn_PrEntrega As System.Windows.Forms.Button
	Friend WithEvents txt_PrEntrega As System.Windows.Forms.TextBox
	Friend WithEvents Label35 As System.Windows.Forms.Label
	Friend WithEvents txt_VlFrete_NF As System.Windows.Forms.TextBox
	Friend WithEvents lbl_FrPagto As System.Windows.Forms.Label
	Friend WithEvents btn_FrPagto As System.Windows.Forms.Button
	Friend WithEvents txt_FrPagto As System.Windows.Forms.TextBox
	Friend WithEvents lbl_Carteira As System.Windows.Forms.Label
	Friend WithEvents btn_Carteira As System.Windows.Forms.Button
	Friend WithEvents txt_Carteira As System.Windows.Forms.TextBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents txt_Impostos As System.Windows.Forms.TextBox
	Friend WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents txt_VlOutras As System.Windows.Forms.TextBox
	Friend WithEvents Label34 As System.Windows.Forms.Label
	Friend WithEvents ed_VlICMS As System.Windows.Forms.TextBox
	Friend WithEvents Label29 As System.Windows.Forms.Label
	Friend WithEvents Label25 As System.Windows.Forms.Label
	Friend WithEvents ed_VlTotalNF As System.Windows.Forms.TextBox
	Friend WithEvents Label18 As System.Windows.Forms.Label
	Friend WithEvents ed_VlIPI As System.Windows.Forms.TextBox
	Friend WithEvents Label20 As System.Windows.Forms.Label
	Friend WithEvents ed_VlICMS_Subst As System.Windows.Forms.TextBox
	Friend WithEvents Label22 As System.Windows.Forms.Label
	Friend WithEvents ed_VlBase_ICMS As System.Windows.Forms.TextBox
	Friend WithEvents Label28 As System.Windows.Forms.Label
	Friend WithEvents ed_VlProdutos As System.Windows.Forms.TextBox
	Friend WithEvents lbl_Moeda As System.Windows.Forms.Label
	Friend WithEvents btn_Moeda As System.Windows.Forms.Button
	Friend WithEvents txt_Moeda As System.Windows.Forms.TextBox
	Friend WithEvents txt_DtEmissao As System.Windows.Forms.TextBox
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents txt_Codigo As System.Windows.Forms.TextBox
	Friend WithEvents lbl_Cod As System.Windows.Forms.Label
	Friend WithEvents txt_Referente As System.Windows.Forms.TextBox
	Friend WithEvents Label16 As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents txt_VlCotacao As System.Windows.Forms.TextBox
	Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents btn_AtualizarValorDaUltimaCotacao As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
	Friend WithEvents Label36 As System.Windows.Forms.Label
End Class
