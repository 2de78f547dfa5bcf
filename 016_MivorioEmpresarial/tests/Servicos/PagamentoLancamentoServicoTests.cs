/*
 * Checks PagamentoLancamentoServico as it generates, validates, recalculates and copies an order's
 * payments and parcels, plus the repository calls a grouped invoice uses. The constructor creates
 * or widens the order, invoice, parcel and payment tables. It then clears and seeds four payment
 * methods with their day intervals, four orders and two invoices. Each test builds a service for
 * one origin and document and acts through it. Parcelas reads the parcels straight from the table,
 * so assertions see what was stored.
 */
using System;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Excecoes;
using Mivorio.Empresarial.Entities.Faturamento;
using Mivorio.Empresarial.Negocios.Faturamento;
using Mivorio.Empresarial.Repositorio.Faturamentos;
using MivorioEmpresarial.Tests.BancoDados;
using Xunit;
using TipoPagamento = Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento;

namespace MivorioEmpresarial.Tests.Servicos
{
    [Collection(BancoDadosColecao.Nome)]
    public class PagamentoLancamentoServicoTests
    {
        /// <summary>
        /// Row shape for Parcelas: the query aliases each column to one of these properties, and
        /// CodigoPagamento is nullable because its column is.
        /// </summary>
        private sealed class Parcela
        {
            public int NumeroParcela { get; set; }
            public DateTime DataVencimento { get; set; }
            public decimal Valor { get; set; }
            public int? CodigoPagamento { get; set; }
        }

        public PagamentoLancamentoServicoTests(BancoDadosFixture banco)
        {
            BancoServicos.Preparar(banco);
            BancoServicos.Executar(@"
CREATE TABLE IF NOT EXISTS TBL_PEDIDOS (CD_PEDIDO INTEGER NOT NULL PRIMARY KEY);
CREATE TABLE IF NOT EXISTS TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS (CD_FORMA_PAGAMENTO INTEGER NOT NULL, CD_ITEM INTEGER NOT NULL, NR_DIAS INTEGER NOT NULL);
ALTER TABLE TBL_FINANCEIRO_FORMAS_PAGAMENTO ADD COLUMN IF NOT EXISTS VL_MINIMO_PARCELA NUMERIC(18,2), ADD COLUMN IF NOT EXISTS X_GERAR_DIFERENCA_PRIMEIRA_PARCELA BOOLEAN;
CREATE TABLE IF NOT EXISTS TBL_NOTAS_FATURAMENTO_PARCELAS (CD_LANCAMENTO INTEGER NOT NULL, NR_PARCELA INTEGER NOT NULL, VL_PARCELA NUMERIC(18,2));
CREATE TABLE IF NOT EXISTS TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO (CD_LANCAMENTO INTEGER NOT NULL, CD_FORMA_PAGAMENTO INTEGER, VL_VALOR NUMERIC(18,2));");
            // CD_PAGAMENTO is SERIAL on the payment tables, so each new payment gets its own code.
            // On the parcel tables it is a plain INTEGER holding the code of the payment the
            // parcel belongs to.
            foreach (var tabela in new[] { "TBL_PEDIDOS_FORMAS_PAGAMENTO", "TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO" })
                BancoServicos.Executar($@"ALTER TABLE {tabela} ADD COLUMN IF NOT EXISTS CD_PAGAMENTO SERIAL, ADD COLUMN IF NOT EXISTS CD_CARTEIRA INTEGER,
    ADD COLUMN IF NOT EXISTS CD_USUARIO INTEGER, ADD COLUMN IF NOT EXISTS CD_USUARIOAT INTEGER, ADD COLUMN IF NOT EXISTS VL_VALOR_MOEDA NUMERIC(18,2),
    ADD COLUMN IF NOT EXISTS DT_CADASTRO TIMESTAMP, ADD COLUMN IF NOT EXISTS DT_ATUALIZACAO TIMESTAMP, ADD COLUMN IF NOT EXISTS NR_TIPO_PAGAMENTO INTEGER");
            foreach (var tabela in new[] { "TBL_PEDIDOS_PARCELAS", "TBL_NOTAS_FATURAMENTO_PARCELAS" })
                BancoServicos.Executar($@"ALTER TABLE {tabela} ADD COLUMN IF NOT EXISTS CD_PAGAMENTO INTEGER, ADD COLUMN IF NOT EXISTS CD_CARTEIRA INTEGER,
    ADD COLUMN IF NOT EXISTS DT_VENCIMENTO TIMESTAMP, ADD COLUMN IF NOT EXISTS CD_USUARIO INTEGER, ADD COLUMN IF NOT EXISTS CD_USUARIOAT INTEGER,
    ADD COLUMN IF NOT EXISTS DT_CADASTRO TIMESTAMP, ADD COLUMN IF NOT EXISTS DT_ATUALIZACAO TIMESTAMP");
            // Widens Pedido's table to every mapped column before the orders are inserted below.
            BancoServicos.CompletarColunas<Pedido>();
            BancoServicos.Executar(@"CREATE TABLE IF NOT EXISTS TBL_NOTAS_FATURAMENTO (CD_LANCAMENTO INTEGER NOT NULL PRIMARY KEY);
ALTER TABLE TBL_NOTAS_FATURAMENTO ADD COLUMN IF NOT EXISTS CD_EMPRESA INTEGER, ADD COLUMN IF NOT EXISTS CD_FILIAL INTEGER, ADD COLUMN IF NOT EXISTS CD_ENTIDADE INTEGER,
    ADD COLUMN IF NOT EXISTS CD_FORMA_PAGAMENTO INTEGER, ADD COLUMN IF NOT EXISTS CD_CARTEIRA INTEGER, ADD COLUMN IF NOT EXISTS VL_TOTAL NUMERIC(18,2), ADD COLUMN IF NOT EXISTS DT_EMISSAO TIMESTAMP;
DELETE FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO BETWEEN 9000 AND 9099;");
            // Method 30's days are inserted out of item order, 90 first. Method 33 has no days at
            // all. Invoice 9001 starts with a payment and a parcel of 1 each, which the copy test
            // expects to be replaced.
            BancoServicos.Executar(@"
DELETE FROM TBL_PEDIDOS WHERE CD_PEDIDO BETWEEN 7000 AND 7099;
TRUNCATE TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS, TBL_NOTAS_FATURAMENTO_PARCELAS, TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO;
INSERT INTO TBL_FINANCEIRO_FORMAS_PAGAMENTO (CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_CARTEIRA, CD_TIPO_PAGAMENTO, VL_MINIMO_PARCELA, X_GERAR_DIFERENCA_PRIMEIRA_PARCELA) VALUES
    (30, '30/60/90 DIAS', 4, 1, 10, FALSE), (31, '30/60/90 DIF. 1ª', 4, 1, 0, TRUE), (32, '30/60/90 MIN. 50', 4, 1, 50, FALSE), (33, 'PIX', 5, 0, 0, FALSE);
INSERT INTO TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS (CD_FORMA_PAGAMENTO, CD_ITEM, NR_DIAS) VALUES
    (30, 3, 90), (30, 1, 30), (30, 2, 60), (31, 1, 30), (31, 2, 60), (31, 3, 90), (32, 1, 30), (32, 2, 60), (32, 3, 90);
INSERT INTO TBL_PEDIDOS (CD_PEDIDO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_FORMA_PAGAMENTO, CD_CARTEIRA, VL_TOTAL, DT_EMISSAO) VALUES
    (7001, 1, 1, 5101, 30, 4, 100.01, '2026-03-10'), (7002, 1, 1, 5101, 31, 4, 100.01, '2026-03-10'), (7003, 1, 1, 5101, 32, 4, 100, '2026-03-10'),
    (7004, 1, 1, 5101, 30, 4, 250, '2026-03-10');
INSERT INTO TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO (CD_LANCAMENTO, CD_FORMA_PAGAMENTO, VL_VALOR) VALUES (9001, 33, 1);
INSERT INTO TBL_NOTAS_FATURAMENTO (CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_FORMA_PAGAMENTO, CD_CARTEIRA, VL_TOTAL, DT_EMISSAO) VALUES (9002, 1, 1, 5101, 31, 6, 90, '2026-03-10');
INSERT INTO TBL_NOTAS_FATURAMENTO_PARCELAS (CD_LANCAMENTO, NR_PARCELA, VL_PARCELA) VALUES (9001, 1, 1);");
        }

        /// <summary>
        /// Ordered by NR_PARCELA, so tests can compare values and dates position by position; the
        /// table and key names are interpolated into the SQL.
        /// </summary>
        private static Parcela[] Parcelas(string tabela, string chave, int codigo)
        {
            using (var contexto = new BancoContexto())
                return contexto.ExecutarComando<Parcela>(
                    $"SELECT NR_PARCELA AS NumeroParcela, DT_VENCIMENTO AS DataVencimento, VL_PARCELA AS Valor, CD_PAGAMENTO AS CodigoPagamento FROM {tabela} WHERE {chave} = {codigo} ORDER BY NR_PARCELA")
                    .ToArray();
        }

        [Fact]
        public void GeraOPagamentoEAsParcelasDoPedidoPelosDiasDaForma()
        {
            var servico = new PagamentoLancamentoServico(OrigemPagamento.Pedido, TipoPagamento.Receber, 7001);

            // Takes method 30 and wallet 4 from order 7001 and its whole total, 100.01, as a
            // single payment, then splits it over the method's three intervals.
            servico.GerarPagamentoAutomaticamente(false, null);

            var pagamento = Assert.Single(servico.RetornarTodosPagamentos());
            Assert.Equal(30, pagamento.CodigoFormaPagamento);
            Assert.Equal(4, pagamento.CodigoCarteira);
            Assert.Equal(100.01m, pagamento.Valor);
            var parcelas = Parcelas("TBL_PEDIDOS_PARCELAS", "CD_PEDIDO", 7001);
            // 100.01 split in three and cut to cents: the two cents left over go to the last.
            Assert.Equal(new[] { 33.33m, 33.33m, 33.35m }, parcelas.Select(p => p.Valor));
            // Due dates are the issue date plus 30, 60 and 90 days, in item order although the
            // 90-day row was inserted first.
            Assert.Equal(new[] { new DateTime(2026, 4, 9), new DateTime(2026, 5, 9), new DateTime(2026, 6, 8) }, parcelas.Select(p => p.DataVencimento));
            Assert.All(parcelas, p => Assert.Equal(pagamento.Codigo, p.CodigoPagamento));
            // With only the 30/60/90 payment the description is empty; the recalculation test gets
            // "PIX" once a PIX payment is added.
            Assert.Equal("", servico.ObterDescricoesTodosPagamentos());
        }

        [Fact]
        public void ADiferencaVaiParaAPrimeiraParcelaQuandoAFormaPede()
        {
            var servico = new PagamentoLancamentoServico(OrigemPagamento.Pedido, TipoPagamento.Receber, 7002);

            servico.GerarPagamentoAutomaticamente();

            // Same total and intervals as order 7001, but method 31 sets
            // X_GERAR_DIFERENCA_PRIMEIRA_PARCELA, so the two leftover cents go to the first
            // parcel.
            Assert.Equal(new[] { 33.35m, 33.33m, 33.33m }, Parcelas("TBL_PEDIDOS_PARCELAS", "CD_PEDIDO", 7002).Select(p => p.Valor));
        }

        [Fact]
        public void ParcelaAbaixoDoMinimoDaFormaLancaExcecaoEATelaRemoveOsPagamentos()
        {
            var servico = new PagamentoLancamentoServico(OrigemPagamento.Pedido, TipoPagamento.Receber, 7003);

            // Method 32 requires 50 per parcel; 100 in three gives 33.33, so the exception is
            // thrown, and its message names the minimum.
            var excecao = Assert.Throws<ValorMinimoPermitidoParcelaExcecao>(() => servico.GerarPagamentoAutomaticamente(false, null));
            Assert.Contains("50", excecao.Message);
            // The three parcels are already stored when the exception is thrown, so whoever
            // catches it has to remove them.
            Assert.Equal(3, Parcelas("TBL_PEDIDOS_PARCELAS", "CD_PEDIDO", 7003).Length);

            // What the screens do on catching it.
            new FaturamentoRepositorio(RepositorioBaseEmpresarial.ObterInstancia).RemoverPagamentos(OrigemPagamento.Pedido, 7003);
            Assert.Empty(Parcelas("TBL_PEDIDOS_PARCELAS", "CD_PEDIDO", 7003));
            // The service now returns no payments, reflecting the removal made through the
            // repository.
            Assert.Empty(servico.RetornarTodosPagamentos());
        }

        [Fact]
        public void RecalculaAoMudarOTotalECopiaOsPagamentosParaANota()
        {
            var servico = new PagamentoLancamentoServico(OrigemPagamento.Pedido, TipoPagamento.Receber, 7004);
            // Order 7004 totals 250: a 200 payment on method 30 plus a 30 PIX leaves 20, which
            // CalcularValorRestante reports.
            servico.GerarPagamento(200m);
            var pix = servico.AdicionarNovoPagamento(new Pagamento { CodigoFormaPagamento = 33, CodigoCarteira = 5, Valor = 30m });
            Assert.Equal(20m, servico.CalcularValorRestante(0m));
            Assert.Equal("PIX", servico.ObterDescricoesTodosPagamentos());

            servico.RecalcularPagamentos();

            // Recalculation keeps the 200 and raises the PIX to 50, so the payments again sum to
            // the order's 250.
            Assert.Equal(new[] { 200m, 50m }, servico.RetornarTodosPagamentos().Select(p => p.Valor));
            var parcelas = Parcelas("TBL_PEDIDOS_PARCELAS", "CD_PEDIDO", 7004);
            // 200 in three parcels gives 66.66, 66.66 and the remaining 66.68. The PIX adds a
            // fourth parcel of 50, due on the issue date since method 33 has no days, and it keeps
            // the PIX payment's code.
            Assert.Equal(new[] { 66.66m, 66.66m, 66.68m, 50m }, parcelas.Select(p => p.Valor));
            Assert.Equal(new DateTime(2026, 3, 10), parcelas.Last().DataVencimento);
            Assert.Equal(pix.Codigo, parcelas.Last().CodigoPagamento);

            // Copying to invoice 9001 replaces its starting payment and parcel of 1. The parcels
            // match the order's by number, date and value, the payments are 200 and 50, and the
            // total is 250, not 251.
            servico.CopiarPagamentos(OrigemPagamento.Faturamento, 9001, false);

            var nota = new PagamentoLancamentoServico(OrigemPagamento.Faturamento, TipoPagamento.Receber, 9001);
            var copiadas = Parcelas("TBL_NOTAS_FATURAMENTO_PARCELAS", "CD_LANCAMENTO", 9001);
            Assert.Equal(parcelas.Select(p => (p.NumeroParcela, p.DataVencimento, p.Valor)), copiadas.Select(p => (p.NumeroParcela, p.DataVencimento, p.Valor)));
            using (var contexto = new BancoContexto())
            {
                var pagamentosNota = contexto.ExecutarComando<decimal>("SELECT VL_VALOR FROM TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO WHERE CD_LANCAMENTO = 9001 ORDER BY CD_PAGAMENTO").ToArray();
                Assert.Equal(new[] { 200m, 50m }, pagamentosNota);
            }
            // The copied payments get new codes from the invoice table's SERIAL, and the copied
            // parcels point to those, not to the order's payments.
            Assert.NotEqual(pix.Codigo, copiadas.Last().CodigoPagamento);
            Assert.Equal(250m, nota.CalcularValorPagamentos());
        }

        [Fact]
        public void ANotaAgrupadaGravaOPagamentoDoCabecalhoEOsIntervalosDaForma()
        {
            var repositorio = new FaturamentoRepositorio(RepositorioBaseEmpresarial.ObterInstancia);

            // Intervals come back in item order with their days; method 33 has none.
            Assert.Equal(new[] { (1, 30), (2, 60), (3, 90) }, repositorio.ObterIntervalosFormaPagamento(30).Select(i => (i.Item, i.Dias)));
            Assert.Empty(repositorio.ObterIntervalosFormaPagamento(33));

            // The payment is built from invoice 9002's header: method 31, wallet 6 rather than
            // method 31's own wallet 4, and the total of 90. The call returns the new payment's
            // code.
            var codigo = repositorio.InserirPagamentoNotaFiscal(9002, 12);
            var pagamento = Assert.Single(new PagamentoLancamentoServico(OrigemPagamento.NotaFiscal, TipoPagamento.Receber, 9002).RetornarTodosPagamentos());
            Assert.Equal((codigo, 31, 6, 90m), (pagamento.Codigo, pagamento.CodigoFormaPagamento, pagamento.CodigoCarteira.Value, pagamento.Valor));
        }
    }
}
