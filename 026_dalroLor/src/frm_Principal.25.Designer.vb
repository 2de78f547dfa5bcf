Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnu_Faturamento_Contratos_GerarNF_Servico As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Contratos_Indices As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_Relatorios_Fiscais_Saidas_Policia_Civil As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_Compras_Relatorios_OrdemDeCompra_Prazo_Entrega As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Compras_Relatorios_OrdemDeCompra_Data_Prevista_Entrega As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_ContasAReceber_Carteira_Parcela As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_ContasAReceber_Carteira_Parcela_Modelo2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Controle_Parcial_Faturamento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_Cancelado As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_Cancelado_Documento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Pre_Venda As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnu_Contabilidade_Relatorios_Contabeis_Custos_Centro_Custos_MOD2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_Relatorios_Contabeis_Custos_Classificacao_MOD2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial_MOD2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_Relatorios_Contabeis_Custos_MapaGerencial_MOD2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Pedidos_Tipo_Embalagem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_SugestaoDeCompraMod2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Ajuda_Sobre As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem_Financeiro_Cadastros As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_Estoque_Relatorios_Fracionamento_Producao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_Fracionamento_Producao_Conferencia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Industria_Fracionamento_Producao_Configuracoes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_Compras_Relatorios_Compras_Comparativo_Copmras As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_ISS_Municipio_Mod2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Compras_Solicitacao_Pendente As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Conferencia_Entrega As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Recebimentos_Regiao As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Agrupado_Notas_Fiscais As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Ajuda_Versao_Atual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Compras_Relatorios_Compras_Centro_Custo As System.Windows.Forms.ToolStripMenuItem
End Class
