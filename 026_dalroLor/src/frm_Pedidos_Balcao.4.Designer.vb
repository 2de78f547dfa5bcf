Partial Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

    Friend WithEvents lkb_Cliente As LinkLabel
    Friend WithEvents lbl_Estoque As Label
    Friend WithEvents btn_Status As Button
    Friend WithEvents btn_Detalhamento As ToolStripDropDownButton
    Friend WithEvents btn_GerarAdiantamentoDeCliente As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents tab_Pedidos_Cliente As TabPage
    Friend WithEvents dgv_Pedidos As DataGridView
    Friend WithEvents CD_PEDIDO As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DS_STATUS As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_PEDIDO As DataGridViewTextBoxColumn
    Friend WithEvents dgv_Pedidos_Itens As DataGridView
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As DataGridViewTextBoxColumn
    Friend WithEvents btn_Detalhamento_Parcelas As ToolStripMenuItem
    Friend WithEvents txt_Motivo_VlUnitario As TextBox
    Friend WithEvents lab_Motivo_VlUnitario As Label
    Friend WithEvents btn_Copiar As ToolStripButton
    Friend WithEvents lab_NrOrdemCompra As Label
    Friend WithEvents txt_NrOrdemCompra As TextBox
    Friend WithEvents btn_Imprimir As ToolStripDropDownButton
    Friend WithEvents btn_ImprimirPedido As ToolStripMenuItem
    Friend WithEvents btn_ImprimirPedido_Modelo2 As ToolStripMenuItem
    Friend WithEvents btn_ImprimirPedido_Modelo3 As ToolStripMenuItem
    Friend WithEvents btn_Importar_Doc As ToolStripButton
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents btn_Importar_Lancamentos_Anteriores As ToolStripMenuItem
    Friend WithEvents lbl_Tabela_Preco As Label
    Friend WithEvents btn_Reprocessar_Impostos_Grade_Tributaria As ToolStripMenuItem
    Friend WithEvents lbl_Nota_Fiscal As LinkLabel
    Friend WithEvents lkb_Produto As LinkLabel
    Friend WithEvents txt_Obra As TextBox
    Friend WithEvents btn_Obra As Button
    Friend WithEvents lbl_Obra As Label
    Friend WithEvents txt_Tipo_Pedido As TextBox
    Friend WithEvents btn_Tipo_Pedido As Button
    Friend WithEvents lbl_Tipo_Pedido As Label
    Friend WithEvents txt_Almoxarifado As TextBox
End Class
