''' <summary>
''' The purchasing, billing and financial report fields that the menu handlers of frm_Principal.15
''' assign (a new frm_Rel_Compras, frm_Rel_Faturamento or frm_Rel_Financeiro each) and that no other
''' part of frm_Principal declares.
''' </summary>
Partial Public Class frm_Principal

    ''' <summary>
    ''' Every Compras field below holds a frm_Rel_Compras. One form type serves each purchasing
    ''' report, and each report variant has its own field, so assigning one variant leaves the
    ''' instance held by another unchanged. Because the fields are Shared, each one holds a single
    ''' value for the whole application, no matter which frm_Principal instance is running, and it
    ''' is Nothing until a handler assigns it.
    ''' </summary>
    Public Shared frm_Rel_Compras_Cotacao_Data_Emissao As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Cotacao_Filial As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Cotacao_Fornecedor As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Cotacao_Grupo As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Cotacao_Produto As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Cotacao_SubGrupo As frm_Rel_Compras
    ''' <summary>
    ''' This is the only Compras field outside the quotation, purchase order, other entries and
    ''' request groups, and it has a single variant.
    ''' </summary>
    Public Shared frm_Rel_Compras_Impostos_Retidos_Fornecedor As frm_Rel_Compras
    ''' <summary>
    ''' The purchase order group has seven variants: the quotation ones plus Recebimento_Previsao.
    ''' </summary>
    Public Shared frm_Rel_Compras_Ordem_de_Compra_Data_Emissao As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Ordem_de_Compra_Filial As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Ordem_de_Compra_Fornecedor As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Ordem_de_Compra_Grupo As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Ordem_de_Compra_Produto As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Ordem_de_Compra_Recebimento_Previsao As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Ordem_de_Compra_SubGrupo As frm_Rel_Compras
    ''' <summary>
    ''' The other entries group has ten fields. Three of them are Funrural variants, each kept apart
    ''' from the plain grouping variants.
    ''' </summary>
    Public Shared frm_Rel_Compras_Outras_Entradas_CFOP As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Outras_Entradas_Documento As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Outras_Entradas_Entidade As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Outras_Entradas_Filial As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Outras_Entradas_Funrural As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Outras_Entradas_Funrural_Natureza As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Outras_Entradas_Funrural_Produtos As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Outras_Entradas_Grupo As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Outras_Entradas_Produto As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Outras_Entradas_SubGrupo As frm_Rel_Compras
    ''' <summary>
    ''' The request group has four variants, with no Fornecedor or Produto field.
    ''' </summary>
    Public Shared frm_Rel_Compras_Solicitacao_Data_Emissao As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Solicitacao_Filial As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Solicitacao_Grupo As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Solicitacao_SubGrupo As frm_Rel_Compras
    ''' <summary>
    ''' The Faturamento fields hold frm_Rel_Faturamento. The Cupom_Fiscal carteira and payment form
    ''' reports are separate fields from their counterparts without the coupon.
    ''' </summary>
    Public Shared frm_Rel_Faturamento_Carteira_Agrupada As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_Carteira_Agrupada As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_Forma_de_Pagamento_Agrupada As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Forma_de_Pagamento_Agrupada As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Historico_de_Movimentacao_Cliente_Periodicidade_Compra As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Orcamentos_Obra As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Orcamentos_Situacao As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Pedidos_Controle_Parcial_Faturamento As frm_Rel_Faturamento
    ''' <summary>
    ''' Every field from here to the end holds a frm_Rel_Financeiro. The payables reports keep their
    ''' Posicao variants in separate fields from the plain ones.
    ''' </summary>
    Public Shared frm_Rel_Financeiro_Contas_Pagar_Data_Vencimento As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Pagar_Fornecedor As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Pagar_Posicao_DtEmissao As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Pagar_Posicao_DtVencimento As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Pagar_Posicao_Fornecedor As frm_Rel_Financeiro
    ''' <summary>
    ''' The receivables group has ten fields, four of them Posicao or Juros variants.
    ''' </summary>
    Public Shared frm_Rel_Financeiro_Contas_Receber_Carteira As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Receber_Cliente As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Receber_Data_Vencimento As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Receber_Forma_Pagamento As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Receber_Juros_Cliente As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Receber_Posicao_Cliente As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Receber_Posicao_Data_Emissao As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Receber_Posicao_Data_Vencimento As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Receber_Vendedor As frm_Rel_Financeiro
    ''' <summary>
    ''' The three Conta_Corrente statement fields differ only by the Layout2 and Layout4 suffixes.
    ''' Each is assigned on its own.
    ''' </summary>
    Public Shared frm_Rel_Financeiro_Extrato_Conta_Corrente_Conta_Corrente As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Extrato_Conta_Corrente_Conta_Corrente_Layout2 As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Extrato_Conta_Corrente_Conta_Corrente_Layout4 As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Extrato_Conta_Corrente_Mov_Conta_Contabil As frm_Rel_Financeiro
    ''' <summary>
    ''' The cash flow fields split into four Previsto variants and one Realizado variant.
    ''' </summary>
    Public Shared frm_Rel_Financeiro_Fluxo_Caixa_Previsto_DtVencimento As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Fluxo_Caixa_Previsto_Posicoes As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Fluxo_Caixa_Previsto_Projecoes As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Fluxo_Caixa_Previsto_Realizado_Centro_Custos As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Fluxo_Caixa_Realizado_DtPagamento As frm_Rel_Financeiro
    ''' <summary>
    ''' The payment and receipt fields are Public Shared like the rest. Any form can read or replace
    ''' them through frm_Principal without holding an instance.
    ''' </summary>
    Public Shared frm_Rel_Financeiro_Pagamentos_Carteira As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Pagamentos_Conta_Contabil As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Pagamentos_DtPagamento As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Pagamentos_Fornecedor As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Recebimentos_Carteira As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Recebimentos_Cliente As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Recebimentos_DtRecebimento As frm_Rel_Financeiro

End Class
