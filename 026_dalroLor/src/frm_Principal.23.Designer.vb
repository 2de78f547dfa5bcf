Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnu_Financeiro_Relatorios_Cadastros_Usuarios_Cadastro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Cadastros_Usuarios_Permissoes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesCidade As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesEstadoUF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Cadastros_Enttidades_GraficoCPFCNPJ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Cadastros_Entidades_Clientes_Melhor_Dia_Vencimento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Cadastros_Entidades_Mala_Direta As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Cadastros_Entidades_Aniversarios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_ConciliacaoFinanceira_ExtratoBancario As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_ConciliacaoFinanceira_Conciliacao_Normal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_ConciliacaoFinanceira_Conciliacao_Manual_Extrato As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Mapas_Cliente As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Extrato_Bancario As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Extrato_Bancario_Data_Lancamento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Extrato_Bancario_ContaCorrente As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_ContasAPagar_Juros As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_ContasAPagar_Juros_Fornecedor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Compras_Configuracoes As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastros_PDV As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastros_PDV_ReducaoZ As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastros_PDV_ImpressorasFiscais As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastros_PDV_Configuracoes As ToolStripMenuItem
    Friend WithEvents mnu_Arquivos_Importar_Dados As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Cadastros_Convenios_Instrucoes As ToolStripMenuItem
    Friend WithEvents mnu_Administracao_Configuracoes_Contrato_Venda As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_ReducaoZ_Espelho As ToolStripMenuItem
    Friend WithEvents btn_Pedido As ToolStripButton
    Friend WithEvents btn_Orcamento As ToolStripButton
    Friend WithEvents btn_OS As ToolStripButton
    Friend WithEvents btn_Cotacao_Compra As ToolStripButton
    Friend WithEvents btn_Ordem_Compra As ToolStripButton
    Friend WithEvents GênerosToolStripMenuItem As ToolStripMenuItem
End Class
