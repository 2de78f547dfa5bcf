Partial Class frm_Pedidos
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_ImprimirPedido_Modelo2 As ToolStripMenuItem
    Friend WithEvents btn_ImprimirPedido_Modelo3 As ToolStripMenuItem
    Friend WithEvents btn_Copiar As ToolStripButton
    Friend WithEvents ToolStripMenuItem3 As ToolStripSeparator
    Friend WithEvents btn_AtualizarValorDaUltimaCotacao As ToolStripMenuItem
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Nota As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Orcamento As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Status_Perdido As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem4 As ToolStripSeparator
    Friend WithEvents btn_Imprimir_QuantidadesFaturadas As ToolStripMenuItem
    Friend WithEvents btn_Imprimir_ContratoDeVenda As ToolStripMenuItem
    Friend WithEvents btn_Detalhamento_OrdemDeProducao_Individual As ToolStripMenuItem
    Friend WithEvents btn_GerarAdiantamentoDeClientes As ToolStripMenuItem
    Friend WithEvents btn_Imprimir_Etiqueta_Materiais As ToolStripMenuItem
    Friend WithEvents btn_Atualiza_VlUnitario_Tabela_Preco As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As ToolStripSeparator
    Friend WithEvents btn_Importar_Lancamentos_Anteriores As ToolStripMenuItem
    Friend WithEvents btn_Reprocessar_Impostos_Grade_Tributaria As ToolStripMenuItem
    Friend WithEvents Label2 As Label
    Friend WithEvents txt_OBS As TextBox
    Friend WithEvents miniToolStrip As StatusStrip
    Friend WithEvents Label19 As Label
    Friend WithEvents txt_Observacoes_Internas As TextBox
    Friend WithEvents lay_Produto As Panel
    Friend WithEvents txt_Codigo As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents lbl_Cod As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents ed_Filial As TextBox
    Friend WithEvents lbl_Filial As Label
    Friend WithEvents btn_Filial As Button
    Friend WithEvents Panel2 As Panel
    Friend WithEvents txt_Cliente As TextBox
    Friend WithEvents lbl_Cliente As Label
    Friend WithEvents btn_Cliente As Button
    Friend WithEvents lkb_Cliente As LinkLabel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents txt_Vendedor As TextBox
    Friend WithEvents btn_Vendedor As Button
    Friend WithEvents lbl_Vendedor As Label
    Friend WithEvents Panel4 As Panel
End Class
