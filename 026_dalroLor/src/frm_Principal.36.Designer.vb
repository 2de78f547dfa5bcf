Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    Friend WithEvents VendaViajanteDARFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdocClientes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FilialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FilialMod2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReprocessarFinanceiroNotasFiscaisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Notas_Faturamento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Notas_FaturamentoSimplificado As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnCteEventoPrestacaoServicoDesacordo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnGeral As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EcommerceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IntegraçãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmEstoquePeriodoCdo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmInformarSenhaInternetProxy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnManutencaoTabelasContabeis As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuIntegracaoSyn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFechamentoCaixa As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ArmamentoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GrupoMapaArmamentosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TipoDeArmamentoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CalibresArmamentosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ArmamentosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnMenuRelatorioArmamento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ArmamentoToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnMenuMapaSaidas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnMenuArmamentoSerie As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnMenuHistoricoCaixa As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IntegracaoAGCOToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MapaOrçadoXRealizadoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MapaOrçadoXRealizadoAcumuladoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuTabelaPreco As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MobileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IntegracaoMercosMobileToolStripMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastro_Tipo_Acesso As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastro_Finalidade_Saida As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IncluirProdutosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClienteDadosLgpdToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FluxoDeCaixaPrevistoXRelalizadoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CentroDeCustosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
