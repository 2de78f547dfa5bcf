Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnu_Administracao_AgendaDeCompromissos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_GerenciadorEmpresa_CadSerieDeNotasFiscais As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Industria_CaracteristicasLaudosDeAnalise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Industria_LaudosDeAnalise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents st_Tabela As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents st_View As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnu_Estoque_VisualizarEstoqueMinimo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_BancoDeDados As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_ReprocessarLancamentosContabeis As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_TipoDeEmbalagem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_EmissaoDePedidos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_ConsultaPedidosPendentes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_PlanoDeContas_Configuracao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_LançamentosContabeis As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_GerenciadorEmpresa_ConfiguracaoExportaçãoContabil As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Pedidos_ImpressaoColetiva As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents st_Logoff As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnu_Administracao_Calculadora As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Administracao_Configuracao_Email As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Administracao_EmailEnviados As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_BoletosBancarios_ImpressaoColetiva As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Cadastros_Moedas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Banco_Dados_ManutencaoDeDados As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Cadastros_LocalizacaoDeEstoque As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Agenda_Pendencias As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Painel_Gerencial As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnu_Estoque_Historico_Produtos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents st_Versao_NFE As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnu_Estoque_Cadastros_Tipos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Cadastros_Formas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Cadastros_FormasDispositivosDePesos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_EmissaoDePedidos_Simplificado As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Industria_Consulta_Ordem_Producao_Pendente As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Pedidos_Configuracoes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastros_Carteira As System.Windows.Forms.ToolStripMenuItem
End Class
