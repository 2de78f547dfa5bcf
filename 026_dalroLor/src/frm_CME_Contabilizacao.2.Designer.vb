Partial Class frm_CME_Contabilizacao
    Inherits System.Windows.Forms.Form

    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl_Cod As System.Windows.Forms.Label
    Friend WithEvents lbl_Vendas_ST As System.Windows.Forms.Label
    Friend WithEvents btn_Vendas_ST As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txt_Vendas_ST As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Vendas_ISS As System.Windows.Forms.Label
    Friend WithEvents btn_Vendas_ISS As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_Vendas_ISS As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Vendas_COFINS As System.Windows.Forms.Label
    Friend WithEvents btn_Vendas_COFINS As System.Windows.Forms.Button
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txt_Vendas_COFINS As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Compras_PIS As System.Windows.Forms.Label
    Friend WithEvents btn_Compras_PIS As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txt_Compras_PIS As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Compras_ICMS As System.Windows.Forms.Label
    Friend WithEvents btn_Compras_ICMS As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txt_Compras_ICMS As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Compras_Principal As System.Windows.Forms.Label
    Friend WithEvents btn_Compras_Principal As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txt_Compras_Principal As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Vendas_Principal As System.Windows.Forms.Label
    Friend WithEvents btn_Vendas_ICMS As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
End Class
