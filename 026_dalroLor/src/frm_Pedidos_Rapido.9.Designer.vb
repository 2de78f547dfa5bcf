Partial Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Volumes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents lab_VlTotal_Moeda As Label
    Friend WithEvents ed_VlTotal_Moeda As TextBox
    Friend WithEvents txt_VlUnitario_Moeda As TextBox
    Friend WithEvents label_VlUnitario_Moeda As Label
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents btn_Status_Perdido As ToolStripButton
    Friend WithEvents Label5 As Label
    Friend WithEvents txt_PrDesconto As TextBox
    Friend WithEvents Atualiza_Comentario As Button
    Friend WithEvents btn_Atualiza_OBS As Button
    Friend WithEvents btn_Atualiza_Status As ToolStripButton
    Friend WithEvents btn_Voltar_Status As ToolStripButton
    Friend WithEvents Label6 As Label
    Friend WithEvents ed_VlTotal_Com_IPI As TextBox
    Friend WithEvents btn_GerarAdiantamentoDeCliente As ToolStripMenuItem
    Friend WithEvents btn_Orcamento As ToolStripButton
    Friend WithEvents CD_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_ABREVIACAO_CARTEIRA As DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO As DataGridViewTextBoxColumn
    Friend WithEvents DT_VENCIMENTO As DataGridViewTextBoxColumn
    Friend WithEvents NR_PARCELA As DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_PARCELA As DataGridViewTextBoxColumn
    Friend WithEvents VL_SALDO As DataGridViewTextBoxColumn
    Friend WithEvents CD_NOTA_FATURAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents ToolStripMenuItem6 As ToolStripSeparator
    Friend WithEvents btn_Importar_Lancamentos_Anteriores As ToolStripMenuItem
    Friend WithEvents lbl_Tabela_Preco As Label
    Friend WithEvents btn_Reprocessar_Impostos_Grade_Tributaria As ToolStripMenuItem
    Friend WithEvents txt_Codigo As TextBox
    Friend WithEvents lbl_Nota_Fiscal As LinkLabel
    Friend WithEvents txt_Obra As TextBox
    Friend WithEvents btn_Obra As Button
    Friend WithEvents lbl_Obra As Label
    Friend WithEvents Label54 As Label
    Friend WithEvents txt_VlFrete_Unitario As TextBox
    Friend WithEvents txt_Almoxarifado As TextBox
    Friend WithEvents btn_Almoxarifado As Button
    Friend WithEvents lbl_Almoxarifado As Label
    Friend WithEvents txt_Tipo_Pedido As TextBox
    Friend WithEvents btn_Tipo_Pedido As Button
End Class
