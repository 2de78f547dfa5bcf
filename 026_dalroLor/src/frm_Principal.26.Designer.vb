Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnu_Estoque_Industria_Ordem_Producao_Configuracoes As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Contratos As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Contratos_Entidade As ToolStripMenuItem
    Friend WithEvents mnu_Arquivos_Exportar_NF_Paulista As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Simulador_Venda As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Conferencia_Entrega_PDV As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Projecoes_Previsto_Realizado As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Orcamentos_Simplificado_Emissao As ToolStripMenuItem
    Friend WithEvents mnu_Compras_Solicitacao_Transferencias As ToolStripMenuItem
    Friend WithEvents mnu_Compras_Solicitacao_Transferencias_Pendentes As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_ProdutosEmPromocao_Nome As ToolStripMenuItem
    Friend WithEvents mnu_Compras_Relatorios_Ordem_Compra_Parcial As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem14 As ToolStripSeparator
    Friend WithEvents mnu_Estoque_Relatorios_EstoqueMovimentacao_Sem_Movimento As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_CurvaABC As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Orcamentos_Consulta_Pendentes As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastros_Clientes_Resumido As ToolStripMenuItem
    Friend WithEvents st_DtServidor As ToolStripStatusLabel
    Friend WithEvents mnu_Financeiro_Relatorios_ExtratoContaCorrente_Conferencia_Caixa As ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_Consulta_Documentos_Fiscais As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_Marca As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Requisicoes_Consulta_Pendentes As ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial_MOD3 As ToolStripMenuItem
    Friend WithEvents HelpProvider As HelpProvider
    Friend WithEvents mnu_Compras_Relatorios_Ordem_Compra_Comprador As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Consultas_Rapida As ToolStripMenuItem
    Friend WithEvents btn_Consulta_Estoque As ToolStripDropDownButton
    Friend WithEvents btn_Consulta_Estoque_Rapida As ToolStripMenuItem
    Friend WithEvents btn_Consulta_Estoque_Normal As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Montagem_Cargas As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Montagem_Cargas_Comissoes As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_NCM As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_ContasAPagar_Moeda As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Conferencia_Estoque_Inventario As ToolStripMenuItem
End Class
