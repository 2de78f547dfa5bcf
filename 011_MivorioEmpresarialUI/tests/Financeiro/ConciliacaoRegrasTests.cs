/*
 * Unit tests of verificarRegistrosIguais on hand-built lists, with no database. Statement lines
 * are matched to system records by document number and absolute amount, and both sides of a match
 * are marked as found. The cases cover a duplicate line, an amount mismatch, and the extra
 * same-date rule of bank 237.
 */
using System;
using System.Collections.Generic;
using Mivorio.Empresarial.Dominio.ObjetosDeValor;
using Mivorio.Empresarial.Servico;
using Xunit;

namespace MivorioEmpresarialUI.Tests.Financeiro
{
    /// <summary>The matching of statement lines to system records (ConciliacaoFinanceiraViewModel.verificaRegistrosIguais).</summary>
    public class ConciliacaoRegrasTests
    {
        private static DadosConciliacaoFinanceiraArquivo Arquivo(int banco, string documento, decimal valor, DateTime data, string tipo)
        {
            return new DadosConciliacaoFinanceiraArquivo { idBanco = banco, nrDocumento = documento, valor = valor, data = data, tipo = tipo };
        }

        private static DadosConciliacaoFinanceiraSistema Sistema(string documento, decimal valor, DateTime data)
        {
            return new DadosConciliacaoFinanceiraSistema { nrDocumento = documento, vlLancamento = valor, data = data };
        }

        [Fact]
        public void CasaPorDocumentoEValorAbsolutoOPrimeiroVence()
        {
            var dia = new DateTime(2024, 3, 1);
            // The debit's -50 matches the system's 50 by absolute value, and because it is first
            // in the list it claims the record.
            var debito = Arquivo(33, "100", -50m, dia, "D");
            var repetido = Arquivo(33, "100", 50m, dia, "C");
            var outroValor = Arquivo(33, "200", 10m, dia, "C");
            // Three days away from the lines, yet the match still holds for bank 33.
            var pagamento = Sistema("100", 50m, dia.AddDays(3));
            var semPar = Sistema("200", 11m, dia);

            new ConciliacaoFinanceira().verificarRegistrosIguais(new List<DadosConciliacaoFinanceiraArquivo> { debito, repetido, outroValor }, new List<DadosConciliacaoFinanceiraSistema> { pagamento, semPar });

            // Outside bank 237 the date plays no part; the first line wins and gives its operation.
            Assert.True(pagamento.encontrado);
            Assert.True(pagamento.selecionar);
            // operacao is copied from the winning line's tipo.
            Assert.Equal("D", pagamento.operacao);
            Assert.True(debito.encontrado);
            // A second line with the same document and amount stays unmatched once the record is
            // taken.
            Assert.False(repetido.encontrado);

            // Same document as outroValor, but 11 against 10, so neither side is marked.
            Assert.False(semPar.encontrado);
            Assert.False(semPar.selecionar);
            Assert.False(outroValor.encontrado);
        }

        [Fact]
        public void Banco237ExigeAMesmaData()
        {
            var dia = new DateTime(2024, 3, 1);
            var linha = Arquivo(237, "300", 80m, dia, "C");
            // Same document and amount one day later: bank 237 rejects it, while the same-day
            // record below is accepted.
            var outraData = Sistema("300", 80m, dia.AddDays(1));
            var mesmaData = Sistema("300", 80m, dia);

            new ConciliacaoFinanceira().verificarRegistrosIguais(new[] { linha }, new[] { outraData, mesmaData });

            Assert.False(outraData.encontrado);
            Assert.True(mesmaData.encontrado);
            Assert.Equal("C", mesmaData.operacao);
        }
    }
}
