/*
 * Exercises the reconciliation service against the shared test database. Each test starts from
 * emptied tables and the same seed: current account 7 for company 1, a paid bill with one
 * instalment in February and one in April, and a received bill with one February instalment
 * already reconciled on account 7 and another on account 8. The tests read February's movements of
 * account 7, reconcile and unreconcile them by kind, and generate daily entries from statement
 * lines, checking both the service's results and the stored rows.
 */
using System;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Dominio.ObjetosDeValor;
using Mivorio.Empresarial.Servico;
using MivorioEmpresarialUI.Tests.BancoDados;
using Xunit;

namespace MivorioEmpresarialUI.Tests.Financeiro
{
    /// <summary>
    /// The system side of the reconciliation on the database: the file's account found, the account's
    /// movements read, reconciled and unreconciled, and a daily entry generated from a statement line.
    /// </summary>
    [Collection(BancoDadosColecao.Nome)]
    public class ConciliacaoBancoTests
    {
        private readonly ConciliacaoFinanceira servico = new ConciliacaoFinanceira();

        /// <summary>
        /// xUnit builds a new instance for each test, so the tables are truncated, their identities
        /// restarted and the seed reinserted every time.
        /// </summary>
        public ConciliacaoBancoTests(BancoDadosFixture banco)
        {
            banco.Limpar();
            using (var contexto = new BancoContexto())
                contexto.ExecutarComando(
                    "INSERT INTO TBL_FINANCEIRO_CONTA_CORRENTE VALUES (7, 1, '0123', '13000456', '7');" +
                    "INSERT INTO TBL_FINANCEIRO_TITULOS_APAGAR VALUES (10, '100');" +
                    "INSERT INTO TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS (CD_LANCAMENTO, NR_PARCELA, CD_ITEM, CD_CONTA_CORRENTE, DT_PAGAMENTO, VL_PAGAMENTO) VALUES (10, 1, 1, 7, '2024-02-05', 123.45);" +
                    "INSERT INTO TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS (CD_LANCAMENTO, NR_PARCELA, CD_ITEM, CD_CONTA_CORRENTE, DT_PAGAMENTO, VL_PAGAMENTO) VALUES (10, 2, 1, 7, '2024-04-05', 123.45);" +
                    "INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER VALUES (20, '200');" +
                    "INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS (CD_LANCAMENTO, NR_PARCELA, CD_ITEM, CD_CONTA_CORRENTE, DT_PAGAMENTO, VL_PAGAMENTO, DT_CONCILIACAO) VALUES (20, 1, 1, 7, '2024-02-06', 10000, '2024-02-07');" +
                    "INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS (CD_LANCAMENTO, NR_PARCELA, CD_ITEM, CD_CONTA_CORRENTE, DT_PAGAMENTO, VL_PAGAMENTO) VALUES (20, 2, 1, 8, '2024-02-06', 99);");
        }

        /// <summary>
        /// February 2024 is a leap month, hence the 29th; the April instalment and the account-8
        /// receipt fall outside this filter.
        /// </summary>
        private FiltrosConciliacaoFinanceira Fevereiro()
        {
            return new FiltrosConciliacaoFinanceira { cdEmpresa = 1, cdFilial = 1, cdContaCorrente = 7, dtInicial = new DateTime(2024, 2, 1), dtFinal = new DateTime(2024, 2, 29) };
        }

        [Fact]
        public void AchaAContaELeOsMovimentosDoPeriodo()
        {
            // With the seeded number and 7 the lookup returns code 7; the same number with 8
            // returns 0.
            Assert.Equal(7, servico.verificarExistenciaContaArquivo(13000456L, 7));
            Assert.Equal(0, servico.verificarExistenciaContaArquivo(13000456L, 8));

            // Sorted by tipo so that CP comes before CR for the positional checks.
            var movimentos = servico.BuscarDadosConciliacaoSistema(Fevereiro()).OrderBy(m => m.tipo).ToList();

            // Only the account's movements in the period: the April payment and the other account's are left out.
            Assert.Equal(new[] { "CP", "CR" }, movimentos.Select(m => m.tipo));
            var pagamento = movimentos[0];
            // The paid instalment comes back as source CPB with its document and amount; year 1
            // means dataConciliacao still holds DateTime's default, so it is not reconciled.
            Assert.Equal(("CPB", 10, 1, "100", 123.45m, 1), (pagamento.dsOrigem, pagamento.cdLancamento, pagamento.nrParcela, pagamento.nrDocumento, pagamento.vlLancamento, pagamento.dataConciliacao.Year));
            // The receipt carries the reconciliation date from the seed.
            Assert.Equal(new DateTime(2024, 2, 7), movimentos[1].dataConciliacao);
        }

        [Fact]
        public void ConciliaEDesconciliaPeloTipo()
        {
            var pagamento = servico.BuscarDadosConciliacaoSistema(Fevereiro()).Single(m => m.tipo == "CP");

            // The second argument picks the kind of record: 1 for this payment, 2 for the receipt
            // below, 3 for the daily entry in the next test.
            servico.conciliarRegistros(pagamento, 1);
            // Reconciling stamps today's date.
            Assert.Equal(DateTime.Today, servico.BuscarDadosConciliacaoSistema(Fevereiro()).Single(m => m.tipo == "CP").dataConciliacao);

            var recebimento = servico.BuscarDadosConciliacaoSistema(Fevereiro()).Single(m => m.tipo == "CR");
            servico.desconciliarRegistros(recebimento, 2);
            // Unreconciling returns the date to its default (year 1), and the payment reconciled
            // earlier in the same test keeps its date.
            Assert.Equal(1, servico.BuscarDadosConciliacaoSistema(Fevereiro()).Single(m => m.tipo == "CR").dataConciliacao.Year);
            Assert.Equal(DateTime.Today, servico.BuscarDadosConciliacaoSistema(Fevereiro()).Single(m => m.tipo == "CP").dataConciliacao);
        }

        [Fact]
        public void GeraLancamentoDiarioDaLinhaDoExtrato()
        {
            // A debit line carries a negative value; the generated movement below reports it as a
            // positive 12.5.
            var tarifa = new DadosConciliacaoFinanceiraArquivo { data = new DateTime(2024, 2, 9), valor = -12.5m, nrDocumento = "778899", tipo = "D" };
            var credito = new DadosConciliacaoFinanceiraArquivo { data = new DateTime(2024, 2, 10), valor = 40m, nrDocumento = "5", tipo = "C" };

            // Both calls report success. Only the first passes true and 12, and the checks further
            // down find exactly one stored entry with DT_CONTABIL set and CD_CENTRO_CUSTO 12.
            Assert.True(servico.gerarLancamentoDiario(tarifa, 301, 55, 9, 1, 1, 4, 7, true, "obs", "Tarifa", 12, 34));
            Assert.True(servico.gerarLancamentoDiario(credito, 302, 55, 9, 1, 1, 4, 7, false, null, "Crédito", null, null));

            // The generated entries are movements of the account, one out and one in.
            var diarios = servico.BuscarDadosConciliacaoSistema(Fevereiro()).Where(m => m.tipo == "LD").OrderBy(m => m.data).ToList();
            // The debit becomes source LDS and the credit LDE; ordering by date puts the 9th
            // before the 10th.
            Assert.Equal(new[] { ("LDS", "778899", 12.5m), ("LDE", "5", 40m) }, diarios.Select(m => (m.dsOrigem, m.nrDocumento, m.vlLancamento)));

            using (var contexto = new BancoContexto())
            {
                // The account code passed first is stored as CD_CONTA_SAIDA for the debit and as
                // CD_CONTA_ENTRADA for the credit.
                Assert.Equal(301, contexto.ExecutarComando<int>("SELECT CD_CONTA_SAIDA FROM TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE NR_DOCUMENTO = '778899'").Single());
                Assert.Equal(1, contexto.ExecutarComando<int>("SELECT COUNT(*) FROM TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE DT_CONTABIL IS NOT NULL AND CD_CENTRO_CUSTO = 12").Single());
                Assert.Equal(302, contexto.ExecutarComando<int>("SELECT CD_CONTA_ENTRADA FROM TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE NR_DOCUMENTO = '5' AND DT_CONTABIL IS NULL").Single());
            }

            // Reconciling a daily entry (tipo 3).
            servico.conciliarRegistros(diarios[0], 3);
            // Single also proves that only one movement with document 778899 exists.
            Assert.Equal(DateTime.Today, servico.BuscarDadosConciliacaoSistema(Fevereiro()).Single(m => m.nrDocumento == "778899").dataConciliacao);
        }
    }
}
