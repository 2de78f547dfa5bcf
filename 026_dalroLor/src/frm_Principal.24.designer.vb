Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnu_Estoque_Industria_Ordem_Producao_Impressao_Coletiva As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_Faturamento_Relatorios_Mapas_Vendedor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Graficos_Grupo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Graficos_Marca As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_ContasAReceber_Regiao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Notas_Canceladas_Motivo_Cancelamento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_ISS_Municipio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_Relatorios_Contabeis_Custos_Classificacao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cargas_Rotas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cargas_Rotas_Cadastro_Rotas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cargas_Rotas_Montagem_Cargas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_Requisicoes_Funcionario As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_Requisicoes_Status As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_NFE_Disponibilizar_Arquivos_OnLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Cadastros_Portador As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_Cadastros_Material_Fornecedor_Detalhamento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Adiantamentos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Adiantamentos_Entidade As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Arquivos_Exportar_Serasa As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Compras_Relatorios_Compras_Peso As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Pedidos_Vendedor_Cabecalho As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Compras_Relatorios_Compras_Tipo_Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_Faturamento_OS_Agrupamento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Requisicoes_Emissao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Requisicoes_Configuracoes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Exportar_Integracao_Contabil_Mivorio_Direto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Cadastros_Tabela_Consumo_Ficha_Tecnica As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Contratos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Contratos_Cadastro_Contratos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Contratos_Valores_Fixos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Contratos_Valores_Variaveis As System.Windows.Forms.ToolStripMenuItem
End Class
