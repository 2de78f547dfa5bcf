/*
 * Writes sample bank statements to a temporary folder of its own in ISO-8859-1 and checks what the
 * two readers extract. The OFX case covers the account fields, the period from DTSTART and DTEND,
 * signed amounts in either decimal form, and how the document number is chosen. The CNAB 240 case
 * builds fixed-width lines and checks that only segment E detail records become lines, with the
 * period taken from the lot header and the lot trailer.
 */
using System;
using System.IO;
using System.Linq;
using System.Text;
using Mivorio.Empresarial.Servico;
using Xunit;

namespace MivorioEmpresarialUI.Tests.Financeiro
{
    /// <summary>The statement readers of the bank reconciliation (ConciliacaoFinanceiraViewModel.buscarRegistrosArquivo).</summary>
    public class LeituraExtratosTests : IDisposable
    {
        /// <summary>
        /// A GUID-named folder for each instance keeps runs from sharing files; Dispose deletes it
        /// with its contents.
        /// </summary>
        private readonly string pasta = Path.Combine(Path.GetTempPath(), "extratos-" + Guid.NewGuid().ToString("N"));

        public LeituraExtratosTests()
        {
            Directory.CreateDirectory(pasta);
        }

        public void Dispose()
        {
            Directory.Delete(pasta, true);
        }

        private string Gravar(string nome, string conteudo)
        {
            var caminho = Path.Combine(pasta, nome);
            // Written in ISO-8859-1; the accented memo checked below must read back intact.
            File.WriteAllText(caminho, conteudo, Encoding.GetEncoding("ISO-8859-1"));
            return caminho;
        }

        [Fact]
        public void LeExtratoOfxComContaPeriodoEDocumentos()
        {
            // The first transaction has a full timestamp with zone and a dot decimal; the second
            // has a date-only DTPOSTED, a comma decimal and no CHECKNUM.
            var ofx = string.Join("\r\n",
                "OFXHEADER:100", "DATA:OFXSGML", "VERSION:102", "",
                "<OFX>", "<BANKMSGSRSV1><STMTTRNRS><STMTRS><CURDEF>BRL",
                "<BANKACCTFROM>", "<BANKID>0237", "<BRANCHID>1234", "<ACCTID>98765-4", "<ACCTTYPE>CHECKING", "</BANKACCTFROM>",
                "<BANKTRANLIST>", "<DTSTART>20240101000000[-3:BRT]", "<DTEND>20240131235959[-3:BRT]",
                "<STMTTRN>", "<TRNTYPE>DEBIT", "<DTPOSTED>20240105120000[-3:BRT]", "<TRNAMT>-150.75", "<FITID>F001", "<CHECKNUM>1001", "<MEMO>Pagamento fornecedor", "</STMTTRN>",
                "<STMTTRN>", "<TRNTYPE>CREDIT", "<DTPOSTED>20240110", "<TRNAMT>2500,00", "<FITID>F002", "<MEMO>Crédito cliente ação", "</STMTTRN>",
                "</BANKTRANLIST>", "</STMTRS></STMTTRNRS></BANKMSGSRSV1></OFX>");

            var linhas = new ConciliacaoFinanceira().lerExtratoOFX(Gravar("extrato.ofx", ofx)).ToList();

            Assert.Equal(2, linhas.Count);
            Assert.All(linhas, l =>
            {
                // BANKID 0237 is read as the number 237.
                Assert.Equal(237, l.idBanco);
                // ACCTID 98765-4 is split at the hyphen into account and check digit.
                Assert.Equal("98765", l.idContaCorrente);
                Assert.Equal("4", l.digitoContaCorrente);
                // Only the date part of DTSTART and DTEND is kept.
                Assert.Equal(new DateTime(2024, 1, 1), l.dataInicialArquivo);
                Assert.Equal(new DateTime(2024, 1, 31), l.dataFinalArquivo);
            });

            Assert.Equal(new DateTime(2024, 1, 5), linhas[0].data);
            Assert.Equal(-150.75m, linhas[0].valor);
            // valorPositivo gives the absolute amount.
            Assert.Equal(150.75m, linhas[0].valorPositivo());
            Assert.Equal("D", linhas[0].tipo);
            // With CHECKNUM present it becomes the document, not the FITID F001.
            Assert.Equal("1001", linhas[0].nrDocumento);
            Assert.Equal("Pagamento fornecedor", linhas[0].complemento);

            // No CHECKNUM: the transaction id is the document; a comma decimal is read too.
            Assert.Equal(2500m, linhas[1].valor);
            Assert.Equal("C", linhas[1].tipo);
            Assert.Equal("F002", linhas[1].nrDocumento);
            Assert.Equal("Crédito cliente ação", linhas[1].complemento);
        }

        /// <summary>A CNAB 240 line of 240 positions with the given fields (1-based start position, text).</summary>
        private static string Linha(params (int posicao, string texto)[] campos)
        {
            // Starts as 240 spaces and overwrites from the 1-based position, e.g. (8, "3") sets
            // index 7.
            var linha = new StringBuilder(new string(' ', 240));
            foreach (var (posicao, texto) in campos)
                for (var i = 0; i < texto.Length; i++)
                    linha[posicao - 1 + i] = texto[i];
            return linha.ToString();
        }

        private static string Detalhe(string data, string valor, char dc, string historico, string documento)
        {
            // Fixed fields of a detail line: 033 at 1, lot 0001 at 4, record type 3 at 8, segment
            // E at 14, account number at 59 and its digit at 71; date, amount, D/C flag, history
            // and document start at 143, 151, 169, 177 and 202.
            return Linha((1, "033"), (4, "0001"), (8, "3"), (14, "E"), (53, "01234"), (59, "000013000456"), (71, "7"),
                         (143, data), (151, valor), (169, dc.ToString()), (177, historico), (202, documento));
        }

        [Fact]
        public void LeExtratoSantander240SoOsDetalhesDoSegmentoE()
        {
            // File header, lot header with the start date, two segment-E details, one segment-F
            // detail, lot trailer with the end date and file trailer; only the two E lines should
            // come out.
            var arquivo = string.Join("\r\n",
                Linha((1, "033"), (4, "0000"), (8, "0")),
                Linha((1, "033"), (4, "0001"), (8, "1"), (143, "01022024")),
                Detalhe("05022024", "000000000000012345", 'D', "TARIFA BANCARIA", "778899"),
                Detalhe("06022024", "000000000001000000", 'C', "TED RECEBIDA", "ABC123"),
                Linha((1, "033"), (4, "0001"), (8, "3"), (14, "F")),
                Linha((1, "033"), (4, "0001"), (8, "5"), (143, "29022024")),
                Linha((1, "033"), (4, "9999"), (8, "9")));

            var linhas = new ConciliacaoFinanceira().lerExtrato240(Gravar("extrato.txt", arquivo)).ToList();

            Assert.Equal(2, linhas.Count);
            Assert.All(linhas, l =>
            {
                Assert.Equal(33, l.idBanco);
                // Compared as a number, so the leading zeros of 000013000456 do not matter.
                Assert.Equal(13000456L, Convert.ToInt64(l.idContaCorrente));
                Assert.Equal("7", l.digitoContaCorrente);
                Assert.Equal(new DateTime(2024, 2, 1), l.dataInicialArquivo);
                Assert.Equal(new DateTime(2024, 2, 29), l.dataFinalArquivo);
            });

            Assert.Equal(new DateTime(2024, 2, 5), linhas[0].data);
            // The 18-digit amount has two implied decimals, so 000000000000012345 is 123.45, made
            // negative by the D flag.
            Assert.Equal(-123.45m, linhas[0].valor);
            Assert.Equal("D", linhas[0].tipo);
            Assert.Equal("778899", linhas[0].nrDocumento);
            Assert.Equal("TARIFA BANCARIA", linhas[0].complemento);

            // 000000000001000000 is likewise 10000.00, kept positive for C.
            Assert.Equal(10000m, linhas[1].valor);
            Assert.Equal("C", linhas[1].tipo);
            Assert.Equal("ABC123", linhas[1].nrDocumento);
        }
    }
}
