Partial Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

    Friend WithEvents Panel32 As System.Windows.Forms.Panel
    Friend WithEvents txt_Email As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents pnl_Tipo_Orcamento As System.Windows.Forms.Panel
    Friend WithEvents txt_Tipo_Orcamento As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Tipo_Orcamento As System.Windows.Forms.Label
    Friend WithEvents btn_Tipo_Orcamento As System.Windows.Forms.Button
    Friend WithEvents lbl_Pessoa_Compradora As System.Windows.Forms.Label
    Friend WithEvents lbl_PrDesconto_Cascata As System.Windows.Forms.Label
    Friend WithEvents pnl_Tabela_Preco As System.Windows.Forms.Panel
    Friend WithEvents txt_Tabela_Preco As System.Windows.Forms.TextBox
    Friend WithEvents btn_Tabela_Preco As System.Windows.Forms.Button
    Friend WithEvents lbl_Tabela_Preco As System.Windows.Forms.Label
    Friend WithEvents lkb_Filial As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Cliente As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Vendedor As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Carteira As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Forma_Pagamento As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Veiculo As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Transportador As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Obra As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Tabela_Preco As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Indicador_Venda As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Moeda As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Tipo_Orcamento As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel29 As System.Windows.Forms.Panel
    Friend WithEvents txt_VlCotacao As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pnl_nrpeso_bruto As Panel
    Friend WithEvents txt_NrPeso_Bruto As TextBox
    Friend WithEvents Label41 As Label
    Friend WithEvents pnl_nrpeso_liquido As Panel
    Friend WithEvents txt_NrPeso_Liquido As TextBox
    Friend WithEvents Label40 As Label
    Friend WithEvents pnl_nrvolumes As Panel
    Friend WithEvents txt_NrVolumes As TextBox
    Friend WithEvents Label42 As Label
    Friend WithEvents btn_Nova_Anotacao_Agenda As ToolStripMenuItem
    Friend WithEvents Panel_Ordem_Compra As Panel
    Friend WithEvents txt_NrOrdemCompra As TextBox
    Friend WithEvents lab_NrOrdemCompra As Label
End Class
