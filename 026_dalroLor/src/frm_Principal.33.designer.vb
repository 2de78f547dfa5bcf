Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnu_Financeiro_Cadastros_Modelo_Baixa_Titulos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Metas_Venda_Estados As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Metas_Venda_Estados As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Estados As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_OS_Consulta_Ordens_Servico_Pendentes As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Industria_Ordem_Producao_Terceiros As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Contratos_Cabecalho As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Contratos_Detalhamento As ToolStripMenuItem
    Friend WithEvents mnu_Importacao_Financeira As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Apuracao_Inventario_Terceiros As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Contratos_HistoricoReajuste As ToolStripMenuItem
    Friend WithEvents mnu_Carta_Correcao As ToolStripMenuItem
    Friend WithEvents ImpostosRetidosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_Cadastro_de_Imposto_Variacao As ToolStripMenuItem
    Friend WithEvents tim_NTecnica As Timer
    Friend WithEvents mnu_Painel_Gerencial As ToolStripMenuItem
    Friend WithEvents mnu_Arquivos_ExportarFCI As ToolStripMenuItem
    Friend WithEvents btn_ManutencaoComissao As ToolStripMenuItem
    Friend WithEvents AuditoriaMFDXSistemaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuEmpresas_CadastroUsuarios As ToolStripMenuItem
    Friend WithEvents SincronizarUsuáriosCentralDoClienteMivorioToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuEmpresas_SincronizarUsuarioLANTENO As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastros_Origem_Evento As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastros_Tipo_Evento As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastros_Status_Evento As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cadastros_Entidades_Eventos As ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_Plano_Contas_SKC As ToolStripMenuItem
    Friend WithEvents mnuEmpresas_CadastroUsuarios_Grupo As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Montagem_Cargas_Comissoes_Modelo2 As ToolStripMenuItem
    Friend WithEvents mnu_Convenio_Ocorrencias As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout4 As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastros_Cultura As ToolStripMenuItem
    Friend WithEvents mnu_CentroCusto_Competencia As ToolStripMenuItem
End Class
