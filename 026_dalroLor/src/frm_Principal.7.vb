' Declares, as part of the main form class, the ToolStripMenuItem fields named for finance and
' stock report menu entries; nothing in the shown code creates, nests or wires them. Each field is
' Friend WithEvents, so any method of the class that names one in a Handles clause gets that
' item's events. Assigning a new item to a field moves those handlers to the new item, and leaves
' the old item with none.
Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

#Region "Variáveis Privadas"

#Region "Controler Menu"

    'Propertes Menu Relatorio Contas A Pagar
    Friend WithEvents mnu_Financeiro_Relatorios_ContasAPagarPosicao_DataDeEmissao As ToolStripMenuItem

    'Properts Menu Relatorio Fluxo de Caixa Previsto
    Friend WithEvents mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_DataDeVencimento As ToolStripMenuItem
    ''' <summary>
    ''' While a WithEvents field still holds Nothing, no event is raised, so a Handles clause on it
    ''' stays silent until an item is assigned.
    ''' </summary>
    Friend WithEvents mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Projecoes As ToolStripMenuItem

    'Properts Menu Relatorio Fluxo de Caixa Realizado
    Friend WithEvents mnu_Financeiro_Relatorios_FluxoDeCaixaRealizado_DataDePagamento As ToolStripMenuItem

    'Properits Menu Relatorio Extrato Conta Corrente
    Friend WithEvents mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrente As ToolStripMenuItem
    ''' <summary>
    ''' ContaCorrenteLayout2 is its own field, so it gets an event binding of its own, separate from
    ''' ContaCorrente above.
    ''' </summary>
    Friend WithEvents mnu_Financeiro_Relatorios_ExtratoContaCorrente_ContaCorrenteLayout2 As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_ExtratoContaCorrente_MovimentoContaContabil As ToolStripMenuItem

    'propertes Menu Relatorio Pagamentos
    Friend WithEvents mnu_Financeiro_Relatorios_Pagamentos_Fornecedor As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Pagamentos_DataDePagamento As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Pagamentos_ContaContabil As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Pagamentos_Carteira As ToolStripMenuItem

    'propertes Menu Recebimentos
    Friend WithEvents mnu_Financeiro_Relatorios_Recebimentos_Cliente As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Recebimentos_DataDeRecebimento As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Recebimentos_Carteira As ToolStripMenuItem

    'Properts Menu Projeção
    Friend WithEvents mnu_Financeiro_Relatorios_Projecoes_DataDeVencimento As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Projecoes_Entidade As ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Projecoes_Vendedor As ToolStripMenuItem

    'Propertes Menu Relatorios Estoque
    Friend WithEvents mnu_Estoque_Relatorios_Cadastros As ToolStripMenuItem
    ''' <summary>
    ''' The shared name prefix does not nest these items under any menu, because nothing here sets a
    ''' parent or fills a DropDownItems collection.
    ''' </summary>
    Friend WithEvents mnu_Estoque_Relatorios_EstoqueGeral As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_EstoqueMovimentacao As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_Inventario As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_ControleDeEntrega As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_OrdemDeProducao As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_LivroDeMovimentacao As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_Requisicoes As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_Lotes As ToolStripMenuItem

    ''' <summary>
    ''' These names extend mnu_Estoque_Relatorios_Cadastros, but only by name; each is a separate
    ''' field with a separate event binding.
    ''' </summary>
    Friend WithEvents mnu_Estoque_Relatorios_Cadastros_Material As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_Cadastros_FichaTecnica As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_Cadastros_PrecosDeVenda As ToolStripMenuItem

    ''' <summary>
    ''' Like the group above, these four are linked to EstoqueGeral only through their shared name
    ''' prefix.
    ''' </summary>
    Friend WithEvents mnu_Estoque_Relatorios_EstoqueGeral_Empresa As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_EstoqueGeral_Grupo As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_EstoqueGeral_SubGrupo As ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_EstoqueGeral_ListaDePreco As ToolStripMenuItem

#End Region

#End Region

End Class
