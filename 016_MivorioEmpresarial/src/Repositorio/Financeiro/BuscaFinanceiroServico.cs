/*
 * Serves the sales-force integration's reads of payment terms, currency rates, customer balances,
 * cheques and receivable instalments, all through one LinqToDB context shared by every partial
 * part of this class. The receivable queries share the SelectTitulos column list.
 * PreencherIntegracoes then attaches each instalment's link to the service with a single extra
 * query. ExcluirIntegracoesApi removes those links by launch code.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Finaceiro.Cadastros;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile;

namespace Mivorio.Empresarial.Repositorio.Financeiro
{
    /// <summary>
    /// Payment terms, receivables, cheques and currency rates as the sales-force integration (034)
    /// reads them, with their links to the service.
    /// </summary>
    public partial class BuscaFinanceiroServico
    {
        /// <summary>
        /// The prefix ends with a space so callers can append their WHERE clause directly.
        /// CodigoParcela packs launch and instalment into one number: launch 1234 with instalment 2
        /// gives 1234002. The cast to BIGINT keeps large launch codes from overflowing integer
        /// arithmetic. DataAtualizacao takes the instalment's update date and falls back to the
        /// title's when it is null.
        /// </summary>
        private const string SelectTitulos =
            "SELECT T.CD_LANCAMENTO AS Codigo, T.CD_LANCAMENTO AS CodigoTituloReceber, P.NR_PARCELA AS NumeroParcela, " +
            "CAST(T.CD_LANCAMENTO AS BIGINT) * 1000 + P.NR_PARCELA AS CodigoParcela, T.CD_ENTIDADE AS CodigoEntidade, T.NR_DOCUMENTO AS NumeroDocumento, " +
            "P.DT_VENCIMENTO AS DataVencimento, P.DT_PAGAMENTO AS DataPagamento, P.VL_PARCELA AS Valor, P.VL_SALDO AS ValorSaldo, P.BL_PDF_BOLETO AS PdfBoleto, " +
            "P.DS_OBSERVACAO AS Observacao, COALESCE(P.DT_ATUALIZACAO, T.DT_ATUALIZACAO) AS DataAtualizacao, P.DT_ATUALIZACAO_BAIXA AS DataAtualizacaoBaixa, " +
            "P.X_BOLETO_AGRUPADO AS IsBoletoAgrupado, P.CD_LANCAMENTO_AGRUPADO AS CodigoLancamentoAgrupado " +
            "FROM TBL_FINANCEIRO_TITULOS_ARECEBER T INNER JOIN TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS P ON P.CD_LANCAMENTO = T.CD_LANCAMENTO ";

        private readonly BancoContextoBase _contexto;

        public BuscaFinanceiroServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>The payment terms to send from the branch: marked for the service, or already sent.</summary>
        public List<FormaPagamento> ObterFormasPagamentoFilial(int codigoFilial)
        {
            // The branch filter applies only to the existence test on the links. A term flagged
            // IntegradoPedidoWeb is listed for every branch.
            return _contexto.GetTable<FormaPagamento>()
                            .Where(x => x.IntegradoPedidoWeb || _contexto.GetTable<FormaPagamentoIntegracaoApi>().Any(a => a.CodigoFormaPagamento == x.Codigo && a.CodigoFilial == codigoFilial))
                            .OrderBy(x => x.Codigo).ToList();
        }

        public FormaPagamentoIntegracaoApi BuscarFormaPagamentoIntegracoesApi(int codigoFormaPagamento, int codigoFilial)
        {
            // Returns null when the term was never sent from this branch.
            return _contexto.GetTable<FormaPagamentoIntegracaoApi>().FirstOrDefault(x => x.CodigoFormaPagamento == codigoFormaPagamento && x.CodigoFilial == codigoFilial);
        }

        /// <summary>The payment term the service knows by the given id, or null.</summary>
        public FormaPagamento BuscarFormaPagamentoFormaPagamentoIntegracoesApi(long codigoFormaPagamentoApi, int codigoEmpresa, int codigoFilial)
        {
            // All three keys must match the link row. The term itself is returned, so the caller
            // gets the local code behind the service's id.
            return (from a in _contexto.GetTable<FormaPagamentoIntegracaoApi>()
                    join f in _contexto.GetTable<FormaPagamento>() on a.CodigoFormaPagamento equals f.Codigo
                    where a.CodigoFormaPagamentoApi == codigoFormaPagamentoApi && a.CodigoEmpresa == codigoEmpresa && a.CodigoFilial == codigoFilial
                    select f).FirstOrDefault();
        }

        /// <summary>The payment term of lowest code.</summary>
        public FormaPagamento BuscarPrimeiraFormaPagamentoRegistrada()
        {
            // Returns null when no payment term is registered.
            return _contexto.GetTable<FormaPagamento>().OrderBy(x => x.Codigo).FirstOrDefault();
        }

        /// <summary>The last rate of the currency (TBL_FINANCEIRO_MOEDAS_COTACAO).</summary>
        public DadosValorMercos BuscarCotacaoMoeda(int codigoMoeda)
        {
            // Sorting by date descending makes FirstOrDefault take the newest rate. The result is
            // null when the currency has no rate.
            return _contexto.Consultar<DadosValorMercos>("SELECT VL_COTACAO AS ValorCotacao FROM TBL_FINANCEIRO_MOEDAS_COTACAO WHERE CD_MOEDA = @moeda ORDER BY DT_COTACAO DESC",
                new DataParameter("moeda", codigoMoeda)).FirstOrDefault();
        }

        /// <summary>The open balances of the customer's receivables in the branch.</summary>
        public List<DadosValorMercos> BuscarLimiteCreditoDisponivel(int codigoEntidade, int codigoFilial)
        {
            // Only instalments not written off and with a positive balance are read. The list
            // holds one balance per instalment, not their total.
            return _contexto.Consultar<DadosValorMercos>(
                "SELECT P.VL_SALDO AS ValorSaldo FROM TBL_FINANCEIRO_TITULOS_ARECEBER T INNER JOIN TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS P ON P.CD_LANCAMENTO = T.CD_LANCAMENTO " +
                "WHERE T.CD_ENTIDADE = @entidade AND T.CD_FILIAL = @filial AND P.X_BAIXADO = @nao AND P.VL_SALDO > 0",
                new DataParameter("entidade", codigoEntidade), new DataParameter("filial", codigoFilial), new DataParameter("nao", false)).ToList();
        }

        /// <summary>The customer's received cheques not yet cleared.</summary>
        public List<DadosValorMercos> BuscarChequesRecebido(int codigoEntidade)
        {
            return _contexto.Consultar<DadosValorMercos>("SELECT VL_CHEQUE AS Valor FROM TBL_FINANCEIRO_CHEQUES_RECEBIDOS WHERE CD_ENTIDADE = @entidade AND X_BAIXADO = @nao",
                new DataParameter("entidade", codigoEntidade), new DataParameter("nao", false)).ToList();
        }

        /// <summary>The customer's receivable instalments of the branch, with their links to the service.</summary>
        public List<DadosRetornarTitulosAReceberMercos> BuscarTodosTitulosAReceber(int codigoEntidade, int codigoFilial)
        {
            // Ordering by launch, then instalment, groups each title's instalments together.
            var titulos = _contexto.Consultar<DadosRetornarTitulosAReceberMercos>(SelectTitulos + "WHERE T.CD_ENTIDADE = @entidade AND T.CD_FILIAL = @filial ORDER BY T.CD_LANCAMENTO, P.NR_PARCELA",
                new DataParameter("entidade", codigoEntidade), new DataParameter("filial", codigoFilial)).ToList();
            // Links are attached after the query. Instalments never sent to the service keep a
            // null ParcelaIntegracaoApi.
            return PreencherIntegracoes(titulos);
        }

        /// <summary>The receivable instalments of a launch, or of the launches of an invoice.</summary>
        public List<DadosRetornarTitulosAReceberMercos> BuscarTodosTitulosAReceberPorLancamentoOuFaturamento(int codigoLancamento, int codigoNotaFaturamento)
        {
            // Each side of the OR is active only when its code is above zero. For example, (0, 55)
            // returns the instalments of every launch of invoice 55, (10, 0) returns launch 10
            // only, and (0, 0) returns an empty list.
            var titulos = _contexto.Consultar<DadosRetornarTitulosAReceberMercos>(
                SelectTitulos + "WHERE (@lancamento > 0 AND T.CD_LANCAMENTO = @lancamento) OR (@nota > 0 AND T.CD_NOTA_FATURAMENTO = @nota) ORDER BY T.CD_LANCAMENTO, P.NR_PARCELA",
                new DataParameter("lancamento", codigoLancamento), new DataParameter("nota", codigoNotaFaturamento)).ToList();
            return PreencherIntegracoes(titulos);
        }

        /// <summary>Deletes the links to the service of the instalments of the given launches.</summary>
        public int ExcluirIntegracoesApi(List<int> codigosLancamentos)
        {
            // Contains becomes an IN list, and the delete covers every branch. An empty list
            // deletes nothing. The return value is the number of rows removed.
            return _contexto.GetTable<TitulosAReceberParcelasIntegracoesApi>().Where(x => codigosLancamentos.Contains(x.CodigoLancamento)).Delete();
        }

        private List<DadosRetornarTitulosAReceberMercos> PreencherIntegracoes(List<DadosRetornarTitulosAReceberMercos> titulos)
        {
            // Distinct launch codes keep the IN list of the link query short, so one round trip
            // serves all instalments.
            var lancamentos = titulos.Select(x => x.CodigoTituloReceber).Distinct().ToList();
            var integracoes = _contexto.GetTable<TitulosAReceberParcelasIntegracoesApi>().Where(x => lancamentos.Contains(x.CodigoLancamento)).ToList();
            // A link matches on both launch and instalment number. If no link matches, the
            // property is set to null.
            foreach (var titulo in titulos)
                titulo.ParcelaIntegracaoApi = integracoes.FirstOrDefault(x => x.CodigoLancamento == titulo.CodigoTituloReceber && x.NumeroParcela == titulo.NumeroParcela);
            // Returns the list it received, with each item's link property set.
            return titulos;
        }
    }
}
