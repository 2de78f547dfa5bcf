Partial Class frm_Simulador_Venda
    Inherits System.Windows.Forms.Form

    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Limpar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents lab_VlCusto_Financeiro As System.Windows.Forms.Label
    Friend WithEvents txt_PrCusto_Financeiro As System.Windows.Forms.TextBox
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents lab_PrPis As System.Windows.Forms.Label
    Friend WithEvents txt_PrPis As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_Produto As System.Windows.Forms.TextBox
    Friend WithEvents btn_Produto As System.Windows.Forms.Button
    Friend WithEvents lbl_Produto As System.Windows.Forms.Label
    Friend WithEvents txt_PrMargem_Lucro As System.Windows.Forms.TextBox
    Friend WithEvents lab_PrMargem_Lucro As System.Windows.Forms.Label
    Friend WithEvents txt_PrMargem_Lucro_Minimo As System.Windows.Forms.TextBox
    Friend WithEvents lab_PrMargem_Lucro_Minimo As System.Windows.Forms.Label
    Friend WithEvents txt_PrPreco_Sugerido As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txt_PrFrete As System.Windows.Forms.TextBox
    Friend WithEvents lab_PrFrete As System.Windows.Forms.Label
    Friend WithEvents txt_PrCofins As System.Windows.Forms.TextBox
    Friend WithEvents lab_PrCofins As System.Windows.Forms.Label
    Friend WithEvents txt_PrOutros As System.Windows.Forms.TextBox
    Friend WithEvents lab_PrOutros As System.Windows.Forms.Label
    Friend WithEvents txt_PrComissao As System.Windows.Forms.TextBox
    Friend WithEvents lab_PrComissao As System.Windows.Forms.Label
    Friend WithEvents txt_PrIcms As System.Windows.Forms.TextBox
    Friend WithEvents lab_PrIcms As System.Windows.Forms.Label
    Friend WithEvents txt_VlCusto_Calculo As System.Windows.Forms.TextBox
    Friend WithEvents lab_VlCusto_Medio As System.Windows.Forms.Label
    Friend WithEvents lbl_UF_Destino As System.Windows.Forms.Label
    Friend WithEvents btn_UF_Destino As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txt_UF_Destino As System.Windows.Forms.TextBox
    Friend WithEvents lab_CME_Saidas_FUF As System.Windows.Forms.Label
    Friend WithEvents btn_CME_Saidas_FUF As System.Windows.Forms.Button
End Class
