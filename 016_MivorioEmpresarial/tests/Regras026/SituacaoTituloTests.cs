/*
 * Checks how a title situation updates a receivable instalment and how a received cheque gets a
 * transfer movement. The constructor clears the shared dbo schema and seeds five situations of
 * company 82, one of company 83, two instalments of title 8201 and two cheques. Each test builds a
 * SituacaoTitulo through the same helper, with company 82, user 7, a fixed timestamp and default
 * account 40. It then reads back the instalment flags, the history table or the cheque movements.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.Servico;
using MivorioEmpresarial.Tests.BancoDados;
using MivorioEmpresarial.Tests.Servicos;
using Xunit;

namespace MivorioEmpresarial.Tests.Regras026
{
    /// <summary>
    /// The database collection runs these tests serially with the other classes that share the same
    /// database, and the EsquemaDbo fixture is created once for this class.
    /// </summary>
    [Collection(BancoDadosColecao.Nome)]
    public class SituacaoTituloTests : IClassFixture<EsquemaDbo>
    {
        /// <summary>
        /// The same column list drives both the insert below and the flag read-back, so each VALUES
        /// tuple lines up with these names in this order; instalment 1 starts with X_PROTESTADO and
        /// X_BAIXADO set.
        /// </summary>
        private const string Flags = "X_DESCONTADO, X_ENDOSSO, X_SEM_LUCRO, X_CARTORIO, X_PROTESTADO, X_SPC, X_SERASA, X_SUSTADO, X_CANCELADO, X_CHEQUE_DEVOLVIDO, " +
                                     "X_BAIXADO, X_PROCEDIMENTO_COBRANCA, X_PRIMEIRA_CARTA, X_SEGUNDA_CARTA, X_EM_EXECUCAO, X_LIQUIDACAO_DESCONTO";

        public SituacaoTituloTests(BancoDadosFixture banco, EsquemaDbo dbo)
        {
            BancoRegras026.Preparar(banco);
            // Limpar runs before the inserts, and the later Single() and COUNT(*) reads carry no
            // filter on the title code.
            dbo.Limpar();
            // Situations 1-5 of company 82 (kinds: discounted, cancelled, in execution, in court, protested); situation 6 is company 83's.
            // The instalment starts settled and protested, the others clear; a second instalment of the title stays as it is.
            BancoServicos.Executar($@"
INSERT INTO DBO.TBL_FINANCEIRO_SITUACAO_TITULO (CD_SITUACAO_TITULO, CD_EMPRESA, NR_TIPO_SITUACAO) VALUES (1, 82, 1), (2, 82, 9), (3, 82, 16), (4, 82, 18), (5, 82, 5), (6, 83, 6);
INSERT INTO DBO.SEL_FINANCEIRO_SITUACAO_TITULO (CD_SITUACAO_TITULO, CD_EMPRESA, DS_TIPO_SITUACAO) VALUES (1, 82, 'DESCONTADO'), (2, 82, 'CANCELADO'), (6, 83, 'SPC');
INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS (CD_LANCAMENTO, NR_PARCELA, {Flags})
    VALUES (8201, 1, 0, 0, 0, 0, 1, 0, 0, 0, 0, 0, 1, 0, 0, 0, 0, 0), (8201, 2, 0, 0, 0, 0, 1, 0, 0, 0, 0, 0, 1, 0, 0, 0, 0, 0);
INSERT INTO DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS (CD_LANCAMENTO, CD_CONTA_CORRENTE) VALUES (8201, 30), (8202, 31);
INSERT INTO DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO (CD_LANCAMENTO, CD_ITEM, CD_CONTA_CORRENTE_ENTRADA, CD_CONTA_CORRENTE_SAIDA) VALUES (8201, 1, 30, 20), (8201, 2, 31, 30);");
        }

        /// <summary>
        /// The timestamp is passed as text in the current culture, and the cheque test shows the
        /// last argument, 40, becoming the entry account when no account is given.
        /// </summary>
        private static SituacaoTitulo Situacao(int codigoSituacao)
            => new SituacaoTitulo(82, 1, 7, new DateTime(2026, 5, 20, 16, 45, 0).ToString(), codigoSituacao, 40);

        /// <summary>The flags that stand set on the instalment, by name.</summary>
        private static string FlagsDaParcela(int parcela)
        {
            // The single row is read as a name-to-value dictionary. Convert.ToInt32 accepts
            // whichever numeric or boolean type comes back, and upper-casing makes the names match
            // Flags whatever case the database returns. The result lists the set flags in column
            // order.
            var linha = (IDictionary<string, object>)BancoRegras026.Ler<dynamic>(
                $"SELECT {Flags} FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE CD_LANCAMENTO = 8201 AND NR_PARCELA = {parcela}").Single();
            return string.Join(" ", linha.Where(c => Convert.ToInt32(c.Value) == 1).Select(c => c.Key.ToUpperInvariant()));
        }

        [Fact]
        public void ASituacaoMarcaAParcelaEGravaOHistorico()
        {
            // Situation 1 is of kind 1. The instalment loses the protest flag, gains the discount
            // flag and keeps the settlement, while instalment 2 of the same title stays untouched.
            Situacao(1).AtualizarTitulo(8201, 1);

            Assert.Equal("X_DESCONTADO X_BAIXADO", FlagsDaParcela(1));
            Assert.Equal("X_PROTESTADO X_BAIXADO", FlagsDaParcela(2));
            // Only the date part of the timestamp is stored; the time of day is dropped.
            Assert.Equal(new DateTime(2026, 5, 20), BancoRegras026.Ler<DateTime>("SELECT DT_ATUALIZOU_SITUACAO FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE NR_PARCELA = 1").Single());
            // The history row takes its description from DS_TIPO_SITUACAO for the situation and
            // company in SEL_FINANCEIRO_SITUACAO_TITULO.
            Assert.Equal("8201/1 7 2026-05-20 DESCONTADO", BancoRegras026.Ler<string>(
                "SELECT CD_LANCAMENTO || '/' || NR_PARCELA || ' ' || CD_USUARIO || ' ' || TO_CHAR(DT_ATUALIZOU_SITUACAO, 'YYYY-MM-DD') || ' ' || DS_SITUACAO " +
                "FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS_HISTORICO").Single());
        }

        [Theory]
        [InlineData(2, "X_CANCELADO", "CANCELADO")]             // a cancelling kind clears the settlement too
        [InlineData(3, "", "")]                                 // in execution: every flag cleared
        [InlineData(4, "X_EM_EXECUCAO", "")]                    // in court sets the execution flag and clears the settlement
        [InlineData(5, "X_PROTESTADO X_BAIXADO", "")]           // the kind's own flag stays set, the settlement is kept
        public void CadaTipoDeSituacaoDefineAsMarcasDaParcela(int codigoSituacao, string marcas, string historico)
        {
            Situacao(codigoSituacao).AtualizarTitulo(8201, 1);

            Assert.Equal(marcas, FlagsDaParcela(1));
            // Situations 3, 4 and 5 have no description row, yet each still writes exactly one
            // history row, with an empty description.
            Assert.Equal(historico, BancoRegras026.Ler<string>("SELECT DS_SITUACAO FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS_HISTORICO").Single());
        }

        [Fact]
        public void SituacaoDeOutraEmpresaNaoEhEncontrada()
        {
            // Situation 6 exists only for company 83, so the lookup under company 82 fails with
            // this message.
            var erro = Assert.Throws<InvalidOperationException>(() => Situacao(6).AtualizarTitulo(8201, 1));

            Assert.Equal("Situação do título não encontrada.", erro.Message);
            // The flags are still as seeded, so the failed lookup happens before any write.
            Assert.Equal("X_PROTESTADO X_BAIXADO", FlagsDaParcela(1));
        }

        [Fact]
        public void TransferenciaMoveOChequeParaAContaDeEntrada()
        {
            // Cheque 8201 already has movements 1 and 2, so the new one is item 3. Its exit
            // account is 30, the cheque's own account, not 31 from the last movement, and the
            // entry account and date come from the list.
            Situacao(1).AtualizarCheque(8201, true, new List<string> { "45", new DateTime(2026, 6, 1).ToString() });
            // With a null list, the entry account falls back to 40 and the date to the helper's
            // timestamp. Cheque 8202 had no movement, so this is item 1.
            Situacao(1).AtualizarCheque(8202, true, null);

            // The seeded movements have no user, so CD_USUARIO IS NOT NULL keeps only the two
            // written here.
            Assert.Equal(new[] { "8201/3 45<-30 2026-06-01 7 0", "8202/1 40<-31 2026-05-20 7 0" }, BancoRegras026.Ler<string>(
                "SELECT CD_LANCAMENTO || '/' || CD_ITEM || ' ' || CD_CONTA_CORRENTE_ENTRADA || '<-' || CD_CONTA_CORRENTE_SAIDA || ' ' || TO_CHAR(DT_LANCAMENTO, 'YYYY-MM-DD') " +
                "|| ' ' || CD_USUARIO || ' ' || X_BAIXAR FROM DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO WHERE CD_USUARIO IS NOT NULL ORDER BY CD_LANCAMENTO, CD_ITEM"));
        }

        [Theory]
        [InlineData(8201, false)] // no transfer: nothing moves
        [InlineData(8299, true)]  // no such cheque: nothing moves
        public void SemTransferenciaOuSemChequeNadaSeMove(int lancamento, bool transferencia)
        {
            Situacao(1).AtualizarCheque(lancamento, transferencia, new List<string> { "45" });

            // Two is the number of seeded movements, so no row was added.
            Assert.Equal(2, BancoRegras026.Ler<int>("SELECT COUNT(*) FROM DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO").Single());
        }
    }
}
