Partial Class frm_Ordem_Servico_Simplificado
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Finalizar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar_OS As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_Vendedor As System.Windows.Forms.Label
    Friend WithEvents btn_Vendedor As System.Windows.Forms.Button
    Friend WithEvents txt_Vendedor As System.Windows.Forms.TextBox
    Friend WithEvents btn_Nota As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_Cliente As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ed_VlDesconto_Itens As System.Windows.Forms.TextBox
    Friend WithEvents txt_Status_Situacao As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lbl_Status_Situacao As System.Windows.Forms.Label
    Friend WithEvents btn_Status_Situacao As System.Windows.Forms.Button
    Friend WithEvents txt_Observacoes_Internas As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents btn_Orcamento As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_ImprimirEtiquetas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents ed_VlServicos As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents ed_VlProdutos As System.Windows.Forms.TextBox
    Friend WithEvents btn_Gerar_Pedido As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Copiar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_GerarOrdemDeProducao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbl_Orcamento As System.Windows.Forms.Label
    Friend WithEvents txt_Veiculo As System.Windows.Forms.TextBox
    Friend WithEvents btn_Veiculo As System.Windows.Forms.Button
    Friend WithEvents lbl_Veiculo As System.Windows.Forms.Label
    Friend WithEvents ed_DtAutorizacao_Credito As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAutorizacao_Credito As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Autorizou_Credito As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario_Autorizou_Credito As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Gerar_Nota_Fiscal_Entrada_Outras_NF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Gerar_Nota_Fiscal_Devolucao_Outras_NF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_DtLancamento As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As Label
    Friend WithEvents txt_NrBloco As TextBox
    Friend WithEvents Label36 As Label
    Friend WithEvents txt_HrChegada As TextBox
    Friend WithEvents Label40 As Label
    Friend WithEvents txt_DtChegada As TextBox
End Class
