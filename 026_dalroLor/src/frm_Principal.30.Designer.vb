Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnu_Financeiro_PEFIN_Configuracoes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_PEFIN_Ocorrencias As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Comissao_Recebimento_Vendedor_Indicador As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_Faturamento_Relatorios_Historico_Movimentacao_Clientes_Periodicidade_Compra As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Comissao_Faturamento_Vendedor_Indicador As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_Estoque_Relatorios_EstoqueGeral_Almoxarifado As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Metas_Venda_Grupo As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Metas_Venda_Grupos As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem29 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem30 As ToolStripSeparator
    Friend WithEvents mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Grupo As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem31 As ToolStripSeparator
    Friend WithEvents mnu_Administracao_Alterar_Senha_Usuario As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_Produtos_Promocao As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_Produtos_Promocao_Produto As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_Produtos_Promocao_SubGrupo As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_Produtos_Promocao_Marca As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem32 As ToolStripSeparator
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Marca_Valor As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Marca_Qtde As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem33 As ToolStripSeparator
    Friend WithEvents BottomToolStripPanel As ToolStripPanel
    Friend WithEvents TopToolStripPanel As ToolStripPanel
    Friend WithEvents RightToolStripPanel As ToolStripPanel
    Friend WithEvents LeftToolStripPanel As ToolStripPanel
    Friend WithEvents ContentPanel As ToolStripContentPanel
    Friend WithEvents mnu_Faturamento_Relatorios_Orcamentos_Descontos_Autorizados As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Arquivos As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem43 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem44 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem41 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem42 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem39 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem40 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem36 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem35 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem38 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem37 As ToolStripSeparator
    Friend WithEvents mnu_Faturamento_Cadastros_Convenios As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_Cadastros_Material_Agregado As ToolStripMenuItem
End Class
