Partial Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    Friend WithEvents lbl_Danfe_Impressa As Label
    Friend WithEvents lbl_Vendedor_Indicador_Venda As Label
    Friend WithEvents btn_Indicador_Venda As Button
    Friend WithEvents txt_Vendedor_Indicador_Venda As TextBox
    Friend WithEvents lab_UsuarioAutorizou_Credito As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_UsuarioAutorizou_Credito As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAutorizou_Credito As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Orcamento As System.Windows.Forms.LinkLabel
    Friend WithEvents btn_Verificar_Estoque As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As ToolStripSeparator
    Friend WithEvents btn_Reprocessar_Contas_AReceber As ToolStripMenuItem
    Friend WithEvents btn_Complementares As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem9 As ToolStripSeparator
    Friend WithEvents btn_Imprimir_Romaneio As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As ToolStripSeparator
    Friend WithEvents btn_Contratos_Vinculados As ToolStripMenuItem
    Friend WithEvents Label51 As Label
    Friend WithEvents ed_VlAproxTributos As TextBox
    Friend WithEvents lab_VlRetencoes_Produtos As Label
    Friend WithEvents ed_VlRetencoes_Produtos As TextBox
    Friend WithEvents btn_UF_Consumo_Produtos As ToolStripMenuItem
    Friend WithEvents btn_Limpar_Zerar_Quantidade_Entrega As ToolStripMenuItem
End Class
