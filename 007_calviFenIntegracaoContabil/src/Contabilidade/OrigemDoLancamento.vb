' Lists the sources an accounting entry can come from, such as sales and purchase notes, daily
' financial entries, payable and receivable settlements, cheques, transport documents and
' production orders. Each member carries a Portuguese display text in a DescriptionAttribute.
Imports System.ComponentModel
Namespace Contabilidade

    Public Enum OrigemDoLancamento
        ''' <summary>
        ''' Members without an initializer count up from 0, so Indefinida is 0, NotasVenda 1 and
        ''' EntradaBaixaReceberFat 9.
        ''' </summary>
        <Description("Origem Indefinida")> Indefinida
        <Description("Notas de Vendas")> NotasVenda
        <Description("Financeiro: Saídas Via Lançamentos Diários")> FinSaidaViaLctoDiario
        <Description("Financeiro: Entradas Via Lançamentos Diários")> FinEntradaViaLctoDiario
        <Description("Financeiro: Transferências Entre Contas Correntes")> FinTransfCtaCorrente
        <Description("Saídas Via Baixa do Contas à Pagar")> SaidaBaixaCtaPagar
        <Description("Entradas Via Baixa do Contas à Receber")> EntradaBaixaCtaReceber
        <Description("Entradas Pelo Lançamento do Cabeçalho do Contas à Receber")> EntradaLctoCabCtaReceber
        <Description("Saídas Pelo Lançamento do Cabeçalho do Contas à Pagar")> SaidaLctoCabCtaPagar
        <Description("Entradas Via Baixa do Contas à Receber da Nota de Faturamento")> EntradaBaixaReceberFat
        ''' <summary>
        ''' RequisicaoDeContabilizacao and every member after it have explicit values, so numeric
        ''' order differs from declaration order; none of the eighteen values repeats.
        ''' </summary>
        <Description("Requisição de Contabilização")> RequisicaoDeContabilizacao = 51


        <Description("Notas de Entrada de Compras")> NotaEntradaCompra = 30
        <Description("Outras Notas de Entradas")> OutrasNotasEntrada = 31
        <Description("Outras Notas de Saída")> OutrasNotasSaida = 32
        <Description("Implantação Saldo Inicial")> ImplantacaoSaldoInicial = 99
        <Description("Movimentação de Cheque")> MovimentacaoDeCheque = 101
        <Description("Conhecimento de Transporte")> ConhecimentoDeTransporte = 200
        <Description("Ordem de Produção")> OrdemDeProducao = 201
    End Enum
End Namespace
