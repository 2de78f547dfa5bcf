Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado_Mod2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_Relatorios_Contabeis_Lcto_Contabil As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_Relatorios_Contabeis_Lcto_Contabil_Data As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_Relatorios_Contabeis_Lcto_Contabil_Entidade As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_ContasAReceber_Cobranca_Convenios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Recebimentos_Cobranca_Convenio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Pedidos_Conferencia_Entrega As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Adiantamentos_Recebimentos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_ContasAPagar_Carteira As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Indice_Venda_FrPagto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Arquivos_Gerador_Arquivos_Livro_ISS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber_Simplificado As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar_Simplificado As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_ContasAReceber_Despesa_Cartao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Contabilidade_Relatorios_Contabeis_Custos_Veiculo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Tipo_Pedido As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Pedidos_Tipo_Pedido As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Compras_Relatorios_Compras_Estado_UF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastros_Clientes_Manutencao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem34 As ToolStripSeparator
    Friend WithEvents mnu_Faturamento_Cadastros_PDV_Fechamento_Caixa As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_Inventario_NCM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Administracao_Mensagens_Mobile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Orcamentos_Conferencia_Entrega As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_Promocao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_Promocao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_ContasAReceber_Carta_Cobranca_Mod1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_ContasAReceber_Carta_Cobranca_Mod2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Ajuda_Mivorio_EDoc As ToolStripMenuItem
    Friend WithEvents mnu_Compras_Relatorios_Outras_Entradas_EstadoUF As ToolStripMenuItem
End Class
