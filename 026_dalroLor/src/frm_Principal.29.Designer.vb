Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnu_Contabilidade_Relatorios_Fiscais_Saidas_Retencoes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_NFE_Importar_XML_NFe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastros_SubDepartamentos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_Compras_Relatorios_Solicitacao_TRF_Filiais As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Contratos_Valores As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Metas_Venda As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Metas_Venda_Filial As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Metas_Venda_SubGrupo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Metas_Venda_Vendedores As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Metas_Venda As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Metas_Venda_SubGrupos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Metas_Venda_Comissoes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Emissao_Recibos_Emitir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Emissao_Recibos_Impressao_Coletiva As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Confirmacao_Entrega_NF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_Confirmacao_Impressa_Entrega As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Metas_Venda_Vendedor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_SubGrupo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Cadastros_NCM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Padrao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Grupo_Valor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Grupo_Qtde As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_CurvaABC_SubGrupo_Valor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_CurvaABC_SubGrupo_Qtde As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Valor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Qtde As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Comissoes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Metas_Venda_Atingimento_Metas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_Financeiro_Serasa_PEFIN As System.Windows.Forms.ToolStripMenuItem

End Class
