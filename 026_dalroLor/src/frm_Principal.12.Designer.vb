Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnu_Faturamento_Cadastros_FormasDePagamento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Arquivos_Gerador_Arquivos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Cadastros_Clientes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Cadastros_Fornecedores As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastros_AtividadesEconomicas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Administracao_AgendaTelefonica As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Janela_Fiscal As ToolStripMenuItem
    Friend WithEvents mnu_Janela_Contabil As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem3 As ToolStripSeparator
    Friend WithEvents mnu_Financeiro_Importacoes_Folha_PagtoConfig As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As ToolStripSeparator
    Friend WithEvents mnu_Faturamento_Pedidos_EmissaoDePedidosRapido As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_BancoDeDados As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_BancoDeDados_ManutencaoDeDados As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_NF_Configuracoes As ToolStripMenuItem
    Friend WithEvents mnu_NFE_ConsultaStatusServicoContingencia As ToolStripMenuItem
    Friend WithEvents mnu_Compras_CotacaoMultiplasPorProdutosFornecedores As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Comissao As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Notas_Canceladas As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Graficos As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Mapas As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Ordens_Servico As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Pedidos As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Orçamentos As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Historico_Movimentacao As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Comissao_Faturamento As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Comissao_Recebimento As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Graficos_Produto As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Graficos_UFEstado As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Graficos_SubGrupo As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Graficos_Cidade As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Mapas_Produto As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Ordens_Servico_Cliente As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Ordens_Servico_Produto As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Ordens_Servico_Data_Emissao As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Ordens_Servico_Data_Entrega As ToolStripMenuItem
End Class
