/*
 * Tests how instalments are generated from a payment term and saved against an inbound invoice.
 * Each test builds the service through Servico from a term code, an entry code and a total.
 * GerarParcelas subtracts the amount paid up front, splits the rest evenly over the term's day
 * counts and dates each instalment from the entry's date. GravarParcelas writes that list back.
 * The constructor seeds term 8201 with 30, 60 and 90 days, inserted out of item order, term 8202
 * with 0 and 30 days, and entry 8201 dated 10 March 2026 at 15:30.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Faturamento;
using Mivorio.Empresarial.Negocios.Compras;
using MivorioEmpresarial.Tests.BancoDados;
using MivorioEmpresarial.Tests.Servicos;
using Xunit;

namespace MivorioEmpresarial.Tests.Regras026
{
    [Collection(BancoDadosColecao.Nome)]
    public class GeracaoAutomaticaParcelasServicoTests
    {
        public GeracaoAutomaticaParcelasServicoTests(BancoDadosFixture banco)
        {
            BancoRegras026.Preparar(banco);
            BancoServicos.Executar(@"
INSERT INTO TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS (CD_FORMA_PAGAMENTO, CD_ITEM, NR_DIAS) VALUES (8201, 2, 60), (8201, 1, 30), (8201, 3, 90), (8202, 1, 0), (8202, 2, 30);
INSERT INTO TBL_COMPRAS_NOTAFISCAL_ENTRADA (CD_LANCAMENTO, CD_ENTRADA, DT_ENTRADA) VALUES (8201, 8201, '2026-03-10 15:30');");
        }

        /// <summary>
        /// Every payment carries user 5, which the saved rows are expected to show in CD_USUARIO.
        /// </summary>
        private static GeracaoAutomaticaParcelasServico Servico(int forma, int entrada, decimal valor)
            => new GeracaoAutomaticaParcelasServico(OrigemPagamento.NotaFiscalEntrada,
                new Pagamento { CodigoFormaPagamento = forma, CodigoLancamento = entrada, Valor = valor, CodigoUsuario = 5 }, null);

        [Fact]
        public void UmaParcelaPorPrazoDaFormaAPartirDaEntradaComOArredondamentoNaUltima()
        {
            // 100 over three instalments gives 33.33 each, with the leftover cent on the last,
            // 33.34. Adding 30, 60 and 90 days to 10 March gives 9 April, 9 May and 8 June. The
            // entry's 15:30 is dropped, since the expected dates are at midnight.
            var parcelas = Servico(8201, 8201, 100m).GerarParcelas(0m);

            Assert.Equal(new[] { (1, new DateTime(2026, 4, 9), 33.33m), (2, new DateTime(2026, 5, 9), 33.33m), (3, new DateTime(2026, 6, 8), 33.34m) },
                parcelas.Select(p => (p.NumeroParcela, p.DataVencimento, p.Valor)));
        }

        [Theory]
        [InlineData(8202, 8201, 100, 10, "2026-03-10=45.00|2026-04-09=45.00")] // the amount paid in comes off the total
        [InlineData(8203, 8201, 100, 0, "2026-03-10=100.00")]                  // a term with no day counts: one due on the entry's date
        [InlineData(8202, 8201, 0.05, 0, "2026-03-10=0.03|2026-04-09=0.02")]   // half a cent rounds away from zero
        public void ValorEPrazosDaParcela(int forma, int entrada, double valor, double valorEntrada, string esperado)
        {
            // The values arrive as double because decimal is not a valid attribute argument type,
            // and they are converted here.
            var parcelas = Servico(forma, entrada, (decimal)valor).GerarParcelas((decimal)valorEntrada);

            Assert.Equal(esperado, string.Join("|", parcelas.Select(p => FormattableString.Invariant($"{p.DataVencimento:yyyy-MM-dd}={p.Valor:0.00}"))));
        }

        [Fact]
        public void SemANotaDeEntradaVenceAPartirDeHoje()
        {
            // Entry 8299 is not seeded, so the due dates count from DateTime.Today instead.
            var parcelas = Servico(8202, 8299, 50m).GerarParcelas(0m);

            Assert.Equal(new[] { DateTime.Today, DateTime.Today.AddDays(30) }, parcelas.Select(p => p.DataVencimento));
        }

        [Fact]
        public void GravarSubstituiAsParcelasDaNotaDeEntrada()
        {
            // Stale rows: three for entry 8201, one more than will be generated, and one for entry
            // 8202, which must be left alone.
            BancoServicos.Executar("INSERT INTO TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS (CD_ENTRADA, NR_PARCELA, VL_PARCELA) VALUES (8201, 1, 999), (8201, 2, 999), (8201, 3, 999), (8202, 1, 7)");
            var servico = Servico(8202, 8201, 100m);

            // With 40 paid up front, the remaining 60 splits into two instalments of 30, due on 10
            // March and 9 April.
            servico.GravarParcelas(servico.GerarParcelas(40m));

            {
                var gravadas = BancoRegras026.Ler<Gravada>("SELECT CD_ENTRADA AS Entrada, NR_PARCELA AS Parcela, DT_VENCIMENTO AS Vencimento, VL_PARCELA AS Valor, CD_USUARIO AS Usuario, " +
                    "DT_ATUALIZACAO AS Atualizacao FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS WHERE CD_ENTRADA IN (8201, 8202) ORDER BY CD_ENTRADA, NR_PARCELA");
                // Entry 8201 ends with exactly two rows, so the third stale row was removed and
                // not left behind. Entry 8202's row keeps its null date and user.
                Assert.Equal(new[] { "8201/1 2026-03-10 30.00 5", "8201/2 2026-04-09 30.00 5", "8202/1 - 7.00 " },
                    gravadas.Select(g => FormattableString.Invariant($"{g.Entrada}/{g.Parcela} {g.Vencimento?.ToString("yyyy-MM-dd") ?? "-"} {g.Valor:0.00} {g.Usuario}")));
                Assert.All(gravadas.Where(g => g.Entrada == 8201), g => Assert.NotNull(g.Atualizacao));
            }
        }

        /// <summary>
        /// Row shape for reading back the saved instalments. Date, user and update time are
        /// nullable because the untouched 8202 row has them empty.
        /// </summary>
        private class Gravada
        {
            public int Entrada { get; set; }
            public int Parcela { get; set; }
            public DateTime? Vencimento { get; set; }
            public decimal Valor { get; set; }
            public int? Usuario { get; set; }
            public DateTime? Atualizacao { get; set; }
        }
    }
}
