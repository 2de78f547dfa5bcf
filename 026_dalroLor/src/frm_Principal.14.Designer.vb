Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_Regiao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_Veiculo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_Menor_Preco As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_Maior_Preco As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_Visitas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_Peso As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Notas_Canceladas_Documento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_Produto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_Margem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_Cliente As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_Cidade As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_Documento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_Documento_Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_Forma_Pagamento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_Carteira As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP_Produto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP_SubGrupo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_Vendedor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_Margem_Vendedor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_Vendedor_Comissao_Desc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_Filial As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_Grupo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_SubGrupo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_Estado As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_Estado_Produto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_Regiao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_Veiculo As System.Windows.Forms.ToolStripMenuItem
End Class
