Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnPraticagemCadastrosBandeira As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPraticagemCadastrosberco As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPraticagemCadastrosLanchas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPraticagemCadastrosNavios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPraticagemCadastrosPortos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPraticagemCadastrosPraticante As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPraticagemCadastrosPratico As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPraticagemCadastrosTipoRebocador As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPraticagemCadastrosRebocadores As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPraticagemCadastrosTiposNavios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPraticagemCadastrosPlanoManutencao As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents btnPraticagemCadastrosTabelaPreco As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPraticagemManobras As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPraticagemManutencoes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPraticagemManutencoesAbastecimento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPraticagemManutencoesLancha As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPraticagemManutencoesManutGeracao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPraticagemManutencoesManutExecução As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPraticagemManutencoesOrdem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Funcionarios_Expediente As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Flex As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Flex_Saldos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Flex_Configuracoes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportarRetornoRPSNFSeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAcertoFinanceiro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAcertoFinanceiroOperacoes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuModalidade_Aplicacao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FiscoReduçãoZToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClassificaçãoItemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportarNFModelo2122ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuMovimentacaoDeAgrotoxico As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuTransmitirReceituarios As Global.System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnRelatorioEstoqueLoteSuspesaoTributos As Global.System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnRelatorioFiscalDataSuspensaoTributos As Global.System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManutençãoRequisicaoToolStripMenuItem As Global.System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CategoriasToolStripMenuItem As Global.System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TributosSuspensosToolStripMenuItem As Global.System.Windows.Forms.ToolStripMenuItem
End Class
