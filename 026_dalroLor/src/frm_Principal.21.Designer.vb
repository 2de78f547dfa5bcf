Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnu_Contabilidade_CME_Duplicar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Pagamentos_Moeda As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Recebimentos_Moeda As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Contagem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_Tipo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Pedidos_Forma_Pagamento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Pedidos_Carteira As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_Cadastros_Agrotoxicos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_Cargas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Cadastros_Medidas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_NFe_Relatorios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Compras_Relatorios_Compras_NumerosDeSerie As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_TabelaDePrecos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_TabelaDePrecos_FormaDePagamento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_TabelaDePrecos_Marca As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_TabelaDePrecos_SubGrupo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Carteira As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastros_Status_ST_Ordem_Servico As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Comissao_Faturamento_X_Recebimento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Arquivos_ExportarRPSNFSe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_OS_Emissao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_OS_Configuracoes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Importacoes_SitefCartoes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Mapas_Conferencia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Orcamentos_Emissao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Orcamentos_Configuracoes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Compras_Relatorios_Compras_Impostos_Por_Produto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Pedidos_Cidade As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Pedidos_Regiao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Impostos_Previstos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_ListagemSeguradora As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Compras_Relatorios_Compras_ListagemSeguradora As System.Windows.Forms.ToolStripMenuItem
End Class
