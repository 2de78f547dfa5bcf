Partial Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_IntermediarioServico As System.Windows.Forms.TextBox
    Friend WithEvents btn_IntermediarioServico As System.Windows.Forms.Button
    Friend WithEvents lbl_IntermediarioServico As System.Windows.Forms.Label
    Friend WithEvents lbVlFcpSt As System.Windows.Forms.Label
    Friend WithEvents ed_VlFcpSt As System.Windows.Forms.TextBox
    Friend WithEvents btnCotaViajante As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnConsultaCotacaoDolar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnDetalhamentoTalroLix As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnEntregaVenda As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnEnviarNotaTalroLixHomologacao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnCancelarNotaTalroLix As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnCalc As System.Windows.Forms.ToolStripButton
    Friend WithEvents CepService1 As CEP.CEPService
    Friend WithEvents btnEnviarEDoc As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnReprocessarVendaTalroLix As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnFormasMultiplasPagamento As Button
    Friend WithEvents Label50 As Label
    Friend WithEvents txtEnderecoEntrega As TextBox
    Friend WithEvents btnEnderecoEntrega As Button
    Friend WithEvents lblEnderecoEntrega As Label
    Friend WithEvents cmbIntermediadorMarketplace As ComboBox
    Friend WithEvents Label53 As Label
    Friend WithEvents txtEntidadeIntermediador As TextBox
    Friend WithEvents btnEntidadeIntermediador As Button
    Friend WithEvents lblEntidadeIntermediador As Label
    Friend WithEvents Label54 As Label
    Friend WithEvents FormulárioGuiaTráfegoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnDeclaracaoDeCompra As ToolStripMenuItem
    Friend WithEvents txtIntermediadorPagador As TextBox
    Friend WithEvents btnIntermediadorPagador As Button
    Friend WithEvents lblIntermediadorPagador As Label
    Friend WithEvents Label56 As Label
    Friend WithEvents ToolStripSeparator13 As ToolStripSeparator
    Friend WithEvents btnDevolucaoRapida As ToolStripMenuItem
End Class
