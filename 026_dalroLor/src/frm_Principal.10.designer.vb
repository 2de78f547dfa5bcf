Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnu_Compras_OrdemDeCompra_Aguardo As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_PreVenda As ToolStripMenuItem
    Friend WithEvents mnu_Arquivos_SPED_Fiscal As ToolStripMenuItem
    Friend WithEvents mnu_Gerenciador_Empresa_Configuracao_SPED As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Configuracoes As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Etiquetas As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_EmissaoDeRecibos As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Cadastros_Lotes As ToolStripMenuItem
    Friend WithEvents mnu_Administracao_ConsultaBancoDeDados As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastros_TipoDeEntidades As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastros_Classificacao As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_BoletosBancarios_Retorno As ToolStripMenuItem
    Friend WithEvents btn_OutrasNF As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_BaixarTitulos As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Produtos As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_ContasPagar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_ContasReceber As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnu_Arquivos_Sintegra As ToolStripMenuItem
    Friend WithEvents mnu_Gerenciador_Empresa_Configuracao_Sintegra As ToolStripMenuItem
    Friend WithEvents mnu_GerenciadorEmpresa_ReceitaCREA As ToolStripMenuItem
    Friend WithEvents mnu_Gerenciador_Empresa_Configuracao_Markup As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastros_Departamentos As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastros_Contatos As ToolStripMenuItem
    Friend WithEvents mnu_Janela As ToolStripMenuItem
    Friend WithEvents mnu_Janela_Cascata As ToolStripMenuItem
    Friend WithEvents mnu_Janela_LadoVertical As ToolStripMenuItem
    Friend WithEvents mnu_Janela_LadoHorizontal As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastros_PastaDeDocumentos As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastros_GrupoDeClientes As ToolStripMenuItem
    Friend WithEvents mnu_Ajuda_SuporteOnLine As ToolStripMenuItem
    Friend WithEvents mnu_Janelas_FecharTodasAsJanelas As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_ConciliacaoFinanceira As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_ConsultaEstoquePorLote As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Industria As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Industria_Ordem_Producao As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Industria_Fracionamento_Producao As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Cheques_Emitidos_ImpressãoColetiva As ToolStripMenuItem
End Class
