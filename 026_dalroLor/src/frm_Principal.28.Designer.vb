Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripMenuItem19 As ToolStripSeparator
    Friend WithEvents mnu_Ajuda_Blog_Mivorio As ToolStripMenuItem
    Friend WithEvents MAPASToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnu_NFe_Relatorios_Status As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_ChequesRecebidos_Data_Movimentacao As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_CPF_Cliente As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout3 As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_Forma_Pagamento_Agrupada As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Cupom_Fiscal_Carteira_Agrupada As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_Forma_Pagamento_Agrupada As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Faturamento_Carteira_Agrupada As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastros_Clientes_Configuracoes As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem20 As ToolStripSeparator
    Friend WithEvents mnu_Financeiro_Relatorios_Pagamentos_Descontos_Obtidos As ToolStripMenuItem

    Friend WithEvents mnu_Financeiro_Relatorios_Pagamentos_Juros_Pagos As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Recebimentos_Descontos_Concedidos As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Recebimentos_Juros_Recebidos As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Ordens_Servico_Tipo_Atendimento As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Carteira_Modelo2 As ToolStripMenuItem


    Friend WithEvents mnu_Faturamento_Pedidos_Troca_Produtos As ToolStripMenuItem
    Friend WithEvents mnu_NFE_Manifestacao_Destinatario As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem21 As ToolStripSeparator
    Friend WithEvents mnu_Faturamento_Relatorios_Pedidos_Mapa_Cliente As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Pedidos_Mapa_Produto As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Pedidos_Mapa_Vendedor As ToolStripMenuItem
    Friend WithEvents mnu_NFE_Consulta_Relacao_Documentos_Destinados As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_Cadastros_Material_Historico_Preco_Venda As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Cadastros_Setor As ToolStripMenuItem
    Friend WithEvents mnu_NFE_WebServices As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Requisicoes_Emissao_Simplificada As ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Notas_Faturamento_Servicos As ToolStripMenuItem

End Class
