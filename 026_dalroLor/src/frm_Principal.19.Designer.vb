Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesVendedores As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesTipo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cadastros_Entidades_Fornecedores As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cadastros_Entidades_Transportadores As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cadastros_Entidades_Vendedores As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cadastros_Entidades_Funcionarios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cadastros_Usuarios_Cadastro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cadastros_Usuarios_Permissoes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesCidade As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesEstadoUF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cadastros_Enttidades_GraficoCPFCNPJ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes_Melhor_Dia_Vencimento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cadastros_Entidades_Mala_Direta As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cadastros_Entidades_Aniversarios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_EstoqueMovimentacao_Entidade_Layout2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Cadastros_LinhasDeCheque As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_Relatorios_Fiscais_ExtratoIR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_NFSe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_NFSe_Configuracao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_NFSe_WebServices As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_NFSe_SelecionarCertificado As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_GerenciadorEmpresa_Configuracao_Serasa As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_Requisicoes_CentroDeCusto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_Requisicoes_ContaGerencial As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_ContasAReceber_CarteiraModelo2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_ContasAReceber_FormaDePagamento_Modelo2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_Impressora As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Transferencias As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Caixa_Diario As System.Windows.Forms.ToolStripButton
End Class
