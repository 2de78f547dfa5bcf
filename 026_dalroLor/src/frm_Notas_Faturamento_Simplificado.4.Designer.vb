Partial Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    Friend WithEvents lay_Produto As Panel
    Friend WithEvents btn_Imprimir_Numeros_Serie As ToolStripMenuItem
    Friend WithEvents btn_VisualizarDanfeSimplificado As ToolStripMenuItem
    Friend WithEvents btn_ImprimirEtiquetaNF_Volumes As ToolStripMenuItem
    Friend WithEvents pnl_Tabela_Preco As Panel
    Friend WithEvents txt_Tabela_Preco As TextBox
    Friend WithEvents btn_Tabela_Preco As Button
    Friend WithEvents lbl_Tabela_Preco As Label
    Friend WithEvents lkb_Forma_Pagamento As LinkLabel
    Friend WithEvents lkb_Moeda As LinkLabel
    Friend WithEvents lkb_Tabela_Preco As LinkLabel
    Friend WithEvents btnCalc As ToolStripButton
    Friend WithEvents CepService1 As CEP.CEPService
    Friend WithEvents btnEnviarEDoc As ToolStripButton
    Friend WithEvents btnFormasMultiplasPagamento As Button
    Friend WithEvents lkb_Filial As LinkLabel
    Friend WithEvents ed_Filial As TextBox
    Friend WithEvents lbl_Filial As Label
    Friend WithEvents btn_Filial As Button
    Friend WithEvents Panel15 As Panel
    Friend WithEvents txt_Frete As TextBox
    Friend WithEvents Label39 As Label
    Friend WithEvents btn_Frete As Button
    Friend WithEvents lbl_Frete As Label
    Friend WithEvents pnlItens As Panel
    Friend WithEvents txt_Produto As TextBox
    Friend WithEvents btn_Produto As Button
    Friend WithEvents lkb_Produto As LinkLabel
    Friend WithEvents txt_VlUnitario As TextBox
    Friend WithEvents txt_NrQuantidade As TextBox
    Friend WithEvents dgv_Detalhamento As DataGridView
    Friend WithEvents txt_Lote As TextBox
    Friend WithEvents btn_Lote As Button
    Friend WithEvents lkb_Lote As LinkLabel
    Friend WithEvents txt_VlDesconto_Item As TextBox
    Friend WithEvents txt_PrDesconto As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents ed_VlTotal_Item As TextBox
    Friend WithEvents txt_Vendedor As TextBox
    Friend WithEvents btn_Vendedor As Button
    Friend WithEvents lbl_Vendedor As Label
End Class
