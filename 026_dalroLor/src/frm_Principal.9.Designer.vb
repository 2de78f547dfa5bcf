Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnu_Estoque_Consultas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Veiculos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Cadastros_Servicos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Administracao_Email As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_TabelaContabil As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_MensagemPadrao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Requisicoes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_Historicos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnEmpresas As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnu_Financeiro_Cadastros_Convenios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_Centro_Custo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_BoletosBancarios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_BoletosBancarios_Remessa As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Pedidos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_NFe_Configuracao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Saldos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Projecoes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_OS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastros_Funcionarios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Compras_RateioCustos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Administracao_Cadastros As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Administracao_Cadastros_Paises As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Administracao_Cadastros_Cidades As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Administracao_Cadastros_Estados As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_Relatorios_Contabeis As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_Relatorios_Fiscais As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Banco_Dados As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Banco_Dados_Recalcular_Estoque As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Cadastros_Modelos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Controle_Entrega_Produtos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Ajuda As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Ajuda_Ajuda As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Ajuda_Suporte As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_PlanoDeContas_Gerencial As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastros_Status As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Cadastros_Classificacao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Cadastros_Convenios_Carteira As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Cadastros_Convenios_Comando As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Cadastros_Convenios_Especies As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Ajuda_Novidades As System.Windows.Forms.ToolStripMenuItem
End Class
