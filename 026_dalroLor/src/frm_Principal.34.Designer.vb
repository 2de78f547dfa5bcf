Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnu_Importar_NFCe_CFe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Industria_Correcao_Apontamentos_Producao_BlocoK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Industria_Correcao_Apontamentos_Estoque_BlocoK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OrçadoXRealizadoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnu_Cadastro_Custro_Orcado As ToolStripMenuItem
    Friend WithEvents RelatóriosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btn_Rel_Custos_Orcados_Custos_Realizados As ToolStripMenuItem
    Friend WithEvents mnu_Cadastro_Receita_Realizar As ToolStripMenuItem
    Friend WithEvents btn_Rel_ReceitaRealizar_Custos_Realizados As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Cooperativa As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Acerto_Financeiro_Cooperativa As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents DeclaraçãoDeImportaçãoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuDeclaracaoImportacao As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Acerto_Financeiro_Bonificacao As ToolStripMenuItem
    Friend WithEvents menuArquivosSIGA As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents tsmHorasContrato As ToolStripMenuItem
    Friend WithEvents tsmFechamentoPeriodo As ToolStripMenuItem
    Friend WithEvents tsmHistorico As ToolStripMenuItem
    Friend WithEvents tsmTimeSheet As ToolStripMenuItem
    Friend WithEvents tmsFaturamento As ToolStripMenuItem
    Friend WithEvents tmsRelTimeSheetConferenciaLancamentos As ToolStripMenuItem
    Friend WithEvents tmsTimeSheetRelacaoServicos As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Ordem_Producao_Custo_Agregado As ToolStripMenuItem
    Friend WithEvents mnuManutencaoMarkupOrdemProducao As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro3 As ToolStripMenuItem
    Friend WithEvents ConciliaçãoFinanceiraExtratoBancárioAutomáticaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ConfiguraçõesZenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuQDrive As ToolStripMenuItem
    Friend WithEvents mnuEDoc As ToolStripMenuItem
    Friend WithEvents btnAcertoFinanceiroMenu As ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_RecalcularRessarcimentoICMSST As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Posicoes As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Cadastros_Situacoes As ToolStripMenuItem
    Friend WithEvents mnu_Administracao_Duplicar_Registros_Empresa As ToolStripMenuItem
    Friend WithEvents btnPraticagem As ToolStripMenuItem
    Friend WithEvents btnPraticagemCadastros As ToolStripMenuItem
    Friend WithEvents btnPraticagemCadastrosArmador As ToolStripMenuItem
End Class
