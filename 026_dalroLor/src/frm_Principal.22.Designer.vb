Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnu_Faturamento_Relatorios_Ordens_Servico_Status As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Recebimentos_ContaContabil As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClientesComMovimentoXSemMovimentoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_NFe_Relatorios_Inutilizadas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_ReducaoZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_ContasAPagar_TipoDeEntidade As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_ContasAReceber_TipoDeEntidade As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_ContasAReceberPosicao_TipoDeEntidade As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_ContasAPagarPosicao_TipoDeEntidade As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_ExtratoContaCorrente_Carteira As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_ExtratoContaCorrente_FormaPagamento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_Relatorios_Contabeis_Razao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_EstoqueMovimentacao_CustoFinal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Pagamentos_Recebimentos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Pagamentos_Recebimentos_Cliente As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Pagamentos_Recebimentos_Data As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Estoque_Minimo_Filial As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_NFE_Motivos_Cancelamento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_Relatorios_Fiscais_RessarcimentoICMSST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Administracao_ConfiguracoesPadrao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Cadastros As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Cadastros_Entidades As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Cadastros_Usuarios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Cadastros_Entidades_Todos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Cadastros_Entidades_Clientes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesVendedores As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesTipo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Cadastros_Entidades_Fornecedores As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Cadastros_Entidades_Transportadores As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Cadastros_Entidades_Vendedores As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Cadastros_Entidades_Funcionarios As System.Windows.Forms.ToolStripMenuItem
End Class
