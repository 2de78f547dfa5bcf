Partial Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

    Friend WithEvents lbl_Tipo_Pedido As Label
    Friend WithEvents ed_AliquotaICMS_ST As TextBox
    Friend WithEvents Label58 As Label
    Friend WithEvents ed_PrMargem_ST As TextBox
    Friend WithEvents Label59 As Label
    Friend WithEvents txt_PrReducaoST As TextBox
    Friend WithEvents Label60 As Label
    Friend WithEvents btn_Rastreamento As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents lbl_Estoque As Label
    Friend WithEvents txt_Tabela_Preco As TextBox
    Friend WithEvents btn_Tabela_Preco As Button
    Friend WithEvents lbl_Tabela_Preco_Cabecalho As Label
    Friend WithEvents lkb_Filial As LinkLabel
    Friend WithEvents lkb_Produto As LinkLabel
    Friend WithEvents lkb_Lote As LinkLabel
    Friend WithEvents lkb_Almoxarifado As LinkLabel
    Friend WithEvents lkb_Entidade_Venda_Ordem As LinkLabel
    Friend WithEvents lkb_Tipo_Embalagem As LinkLabel
    Friend WithEvents lkb_CME As LinkLabel
    Friend WithEvents lkb_Forma_Pagamento As LinkLabel
    Friend WithEvents lkb_Carteira As LinkLabel
    Friend WithEvents lkb_Vendedor As LinkLabel
    Friend WithEvents lkb_Moeda As LinkLabel
    Friend WithEvents lkb_Transportador As LinkLabel
    Friend WithEvents lkb_Obra As LinkLabel
    Friend WithEvents lkb_Tipo_Pedido As LinkLabel
    Friend WithEvents lkb_Tabela_Preco As LinkLabel
    Friend WithEvents btn_Excluir As ToolStripDropDownButton
    Friend WithEvents btn_Excluir_Item As ToolStripMenuItem
    Friend WithEvents btn_Excluir_Multiplos As ToolStripMenuItem
    Friend WithEvents lbl_Desconto_especial As Label
    Friend WithEvents btnClassificarLotes As ToolStripButton
    Friend WithEvents txtValorFreteFOB As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents lbkSaldoVendedor As Label
    Friend WithEvents txt_ValorUnitarioSt As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents lbl_valorUnitarioSt As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents edVlFcpSt As TextBox
End Class
