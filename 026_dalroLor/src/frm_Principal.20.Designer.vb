Partial Class frm_Principal
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_SugestaoDeCompra As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_AgrupamentoDeFatura As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_ContasAPagar_DataDeEmissao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_ContasAPagar_DataDeLancamento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pic_Revenda As System.Windows.Forms.PictureBox
    Friend WithEvents mnu_Estoque_ProdutosEmPromocao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Ordens_Servico_Carteira As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_NumerosDeSerie As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_ConferenciaDeEntregaPDV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Administracao_EnviarEmail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_FornecedorPrincipal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Cadastros_TipoDeEmbalagem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastros_Funcoes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Pedidos_Faturamento_Agrupado As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_GradeTributaria As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_BancoDeDados_RecalculaLancamentosFinanceiros As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Arquivos_Importar_SPEDFiscal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Orcamentos_Vendedor_Status As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Comissao_TabelaPreco As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_TabelaDePrecos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_TabelaDePrecos_Cadastro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_TabelaDePrecos_ManutencaoDeDados As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_TabelaDePrecos_ConsultaTabelaDePreco As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Ajuda_Homologacoes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Pedidos_Cargas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_ImpressaoColetivaDeDuplicatas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Compras_Relatorios_Compras_Lotes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastro_TabelaDePrecos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastro_TabelaDePrecos_Cadastro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastro_TabelaDePrecos_ManutençãoDeDados As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastro_TabelaDePrecos_ConsultaTabelaDePreco As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Arquivos_Importar_Cotepe As System.Windows.Forms.ToolStripMenuItem

#End Region

End Class
