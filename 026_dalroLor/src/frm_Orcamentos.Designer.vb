Partial Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Copiar As System.Windows.Forms.ToolStripButton
    Friend WithEvents txt_Codigo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Cod As System.Windows.Forms.Label
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_PrDesconto As System.Windows.Forms.TextBox
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Nota As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_GerarOrdemDeProducao As ToolStripMenuItem
    Friend WithEvents lbl_Cliente As Label
    Friend WithEvents btn_Gerar_Pedido As ToolStripButton
    Friend WithEvents btn_Gerar_Ordem_Servico As ToolStripButton
    Friend WithEvents btn_ImprimirOrcamento_Modelo2 As ToolStripMenuItem
    Friend WithEvents lbl_Ordem_Servico As Label
    Friend WithEvents txt_Status_Situacao As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbl_Status_Situacao As System.Windows.Forms.Label
    Friend WithEvents btn_Status_Situacao As System.Windows.Forms.Button
    Friend WithEvents btn_CancelaNF As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_Dav_Impresso_PDV As System.Windows.Forms.Label
    Friend WithEvents btn_ImprimirOrcamento_Modelo3 As ToolStripMenuItem
    Friend WithEvents btn_Gerar_Ordem_Servico_Menu As ToolStripMenuItem
    Friend WithEvents btn_Gerar_Ordem_Servico_Individual_Servico As ToolStripMenuItem
    Friend WithEvents btn_Importar_Dados As ToolStripButton
    Friend WithEvents txt_VlOutras As TextBox
    Friend WithEvents Label34 As Label
    Friend WithEvents btn_Finalizar As ToolStripButton
    Friend WithEvents txt_Veiculo As TextBox
    Friend WithEvents btn_Veiculo As Button
    Friend WithEvents lbl_Veiculo As Label
    Friend WithEvents btn_ImprimirOrcamento_Modelo4 As ToolStripMenuItem
    Friend WithEvents lbl_Vendedor_Indicador_Venda As Label
    Friend WithEvents btn_Indicador_Venda As Button
    Friend WithEvents txt_Vendedor_Indicador_Venda As TextBox
    Friend WithEvents lbl_UsuarioAutorizou_Credito As ToolStripStatusLabel
    Friend WithEvents ed_UsuarioAutorizou_Credito As ToolStripStatusLabel
    Friend WithEvents lab_UsuarioAutorizou_Credito As ToolStripStatusLabel
    Friend WithEvents txt_DtRetorno As TextBox
    Friend WithEvents Label9 As Label
End Class
