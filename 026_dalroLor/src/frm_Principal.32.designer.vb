Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnu_Financeiro_Renegociacao_Titulos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_ModelosRateio_Custos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_Pessoas_Autorizadas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Compras_Cotacao_Aguardando_Autorizacao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Cadastros_Tipos_Servicos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Veiculos_Horas_Trabalhadas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber_Adiantamentos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar_Adiantamentos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_Relatorios_Contabeis_DRE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Pre_Venda As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Pre_Venda_Cliente As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Pre_Venda_Produto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Pre_Venda_Vendedor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Pre_Venda_Status As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Pre_Venda_Carteira As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Pre_Venda_FrPagto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_DDA_APagar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_DDA_APagar_Remessa As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_DDA_APagar_Retorno As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastros_Operadora_Celular As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_EstoqueMovimentacao_GiroEstoque As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem45 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_Faturamento_Contratos_Manutencao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Arquivos_Exportar_Inventario As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Arquivos_Importar_IE_SIntegra As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Arquivos_Importar_IBPT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Compras_Manutencao_Markup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Ajuda_Notas_Tecnicas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Exportar_Integracao_Contabil_Mivorio_Layout_Fixo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AvaliaçãoDeMercadoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Avaliação_Cadastros_Avaliação As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Avaliação_Cadastros_Concorrentes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Cadastros_Tabela_Ordem_Producao As System.Windows.Forms.ToolStripMenuItem
End Class
