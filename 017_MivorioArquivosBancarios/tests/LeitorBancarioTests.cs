/*
 * Builds CNAB 400 and CNAB 240 return files in memory or on disk and checks that LeitorBancario
 * turns their detail lines into each bank's record type. Linha lays values into a blank
 * fixed-width line at zero-based positions, and Arquivo joins such lines with CRLF, so each test
 * can put every field exactly where the record reads it. Header and trailer lines surround the
 * details, so each test also checks that only the detail lines are picked, whether by an explicit
 * identifier or by the parameterless LerInformacoes. The last tests pin how Tipo and Caracter
 * identification differ and show that a malformed date throws.
 */
using Mivorio.ArquivosBancarios;
using Mivorio.ArquivosBancarios.Bancos.BancoBrasilCnab400.Entidade;
using Mivorio.ArquivosBancarios.Bancos.Banrisul.Entidade;
using Mivorio.ArquivosBancarios.Bancos.Inter.Entidade;
using Mivorio.ArquivosBancarios.Bancos.JPMorgan.Entidade;
using Mivorio.ArquivosBancarios.Bancos.Sisprime.Entidade;
using Mivorio.ArquivosBancarios.Bancos.Unicred.Entidade;
using Mivorio.ArquivosBancarios.Entidades.Retornos.BancoBrasilCnab400;
using Mivorio.LeitorArquivo.Enumeradores;
using System;
using System.IO;
using System.Text;
using Xunit;

namespace MivorioArquivosBancarios.Tests
{
    public class LeitorBancarioTests
    {
        /// <summary>A blank line of the given width with each value written at its zero-based position.</summary>
        private static string Linha(int tamanho, params (int posicao, string valor)[] campos)
        {
            // The line starts as all blanks, so any position not written reads as blank.
            // DadoNumerico, DadoDecimal and DadoData turn a blank field into no value.
            var linha = new StringBuilder(new string(' ', tamanho));
            foreach (var (posicao, valor) in campos)
            {
                // Removing as many characters as are inserted keeps the width at tamanho:
                // Linha(10, (2, "ab")) gives "  ab      ", 10 characters. A later field that
                // overlaps an earlier one overwrites it, and a value running past the end makes
                // Remove throw ArgumentOutOfRangeException.
                linha.Remove(posicao, valor.Length);
                linha.Insert(posicao, valor);
            }
            return linha.ToString();
        }

        /// <summary>
        /// The trailing CRLF leaves an empty last piece after splitting, and SepararLinhas in
        /// LeitorBase drops empty pieces, so it adds no line there.
        /// </summary>
        private static string Arquivo(params string[] linhas) => string.Join("\r\n", linhas) + "\r\n";

        [Fact]
        public void BancoBrasil400_LeSoAsLinhasDeTipo7ComDatasEDecimais()
        {
            // A header starting with "0", one detail starting with "7" and a trailer starting with
            // "9", all 400 characters wide.
            var arquivo = Arquivo(
                Linha(400, (0, "02RETORNO01COBRANCA")),
                Linha(400, (0, "7"), (40, "0001234"), (47, "0000003"), (63, "12345670000000099"), (80, "4"),
                    (108, "06"), (110, "150324"), (146, "      "), (152, "0000000012345"), (175, "180324"),
                    (181, "0000250"), (253, "0000000012095")),
                Linha(400, (0, "9201001")));

            // The lines are 400 characters, not 240, so Tipo identification compares "7" with the
            // first character. Only the detail line matches, which Assert.Single checks.
            var registros = new LeitorBancario<RegistroDetalheBancoBrasilCnab400>(arquivo).LerInformacoes("7", TipoIdentificacao.Tipo);

            var r = Assert.Single(registros);
            Assert.Equal(1234, r.CodigoLancamento);
            Assert.Equal(3, r.NumeroParcela);
            Assert.Equal("12345670000000099", r.NossoNumero);
            Assert.Equal(TipoCobrancaBB400.Descontada, r.TipoCobranca);
            Assert.Equal(6, r.CodigoOcorrenciaBaixa);
            // Six-digit dates such as "150324" are expected as 15 March 2024, read as day, month
            // and two-digit year.
            Assert.Equal(new DateTime(2024, 3, 15), r.DataLiquidacao);
            // Positions 146 to 151 are blanks, and DadoData gives a blank field no value. The
            // expected null therefore needs a nullable property.
            Assert.Null(r.DadaVencimento);
            Assert.Equal(new DateTime(2024, 3, 18), r.DataCredito);
            // These values are digits with two implied decimals: "0000000012345" becomes 123.45
            // and "0000250" becomes 2.50, because DadoDecimal divides by ten once for each casa.
            Assert.Equal(123.45m, r.ValorTitulo);
            Assert.Equal(2.50m, r.ValorTarifa);
            Assert.Equal(120.95m, r.ValorRecebido);
            // Nothing is written for the discount, so the field is blank. The expected 0 is the
            // default that a blank field gives a non-nullable number.
            Assert.Equal(0m, r.ValorDesconto);
        }

        [Fact]
        public void Banrisul240_LeOsSegmentosAPeloPadraoDeUmArquivoEmDisco()
        {
            // GetTempFileName creates an empty file, and the finally block deletes it whether or
            // not an assert fails.
            var caminho = Path.GetTempFileName();
            try
            {
                // The same Latin-1 encoding is used to write and to read, so "JOÃO" comes back
                // unchanged. A different encoding on either side would change the name and break
                // the NomeFornecedor assert.
                var encoding = Encoding.GetEncoding("ISO-8859-1");
                // The file holds a file header, a lot header, one segment A detail and a lot
                // trailer, each 240 wide. In "0410001300001A000", positions 0-2 hold the bank
                // "041", 3-6 the lot "0001", 7 the record type "3", 8-12 the sequence "00001" and
                // 13 the segment "A", which are the values the asserts expect.
                File.WriteAllText(caminho, Arquivo(
                    Linha(240, (0, "04100000")),
                    Linha(240, (0, "04100011C2001"), (13, " ")),
                    Linha(240, (0, "0410001300001A000"), (17, "041"), (20, "00850"), (29, "0000000123456"),
                        (43, "JOÃO DA SILVA"), (73, "000000000004321"), (93, "05042024"), (101, "BRL"),
                        (119, "000000000010050"), (154, "06042024"), (162, "000000000010050"), (203, "00012345678901"),
                        (230, "00        ")),
                    Linha(240, (0, "04100015"))), encoding);

                // No identifier is passed, so picking the single segment A line out of the four is
                // left to the reader for this record type.
                var registros = new LeitorBancario<RegistroDetalheBanrisulCnab240A>(caminho, encoding).LerInformacoes();

                var r = Assert.Single(registros);
                Assert.Equal("041", r.NumeroBanco);
                Assert.Equal(1, r.LoteServico);
                Assert.Equal(3, r.TipoRegistro);
                Assert.Equal(1, r.SequencialRegistroLote);
                Assert.Equal("A", r.CodigoSegmento);
                Assert.Equal("00", r.CondigoInstrucaoMovimento);
                Assert.Equal("0000000123456", r.NumeroContaCorrente);
                // A text field keeps its blanks, so the 13-character name is expected padded to
                // 30.
                Assert.Equal("JOÃO DA SILVA".PadRight(30), r.NomeFornecedor);
                Assert.Equal(4321, r.SeuNumero);
                // DataCredito and ValorACreditar are expected as the raw digits, so these
                // properties take the text unconverted rather than as a date or a decimal.
                Assert.Equal("05042024", r.DataCredito);
                Assert.Equal("000000000010050", r.ValorACreditar);
                Assert.Equal("00012345678901", r.NumeroCpfCnpjFornecedor);
            }
            finally
            {
                File.Delete(caminho);
            }
        }

        [Fact]
        public void Inter400_LeDecimaisSemCasasDeclaradasComDuasCasas()
        {
            var arquivo = Arquivo(
                Linha(400, (0, "02RETORNO01COBRANCA")),
                Linha(400, (0, "102"), (3, "012345678000199"), (18, "00"), (38, "CONTROLE-0000000000000001"),
                    (63, "0000000"), (70, "12345678901"), (86, "112"), (89, "06"), (91, "050324"),
                    (98, "DOC000001"), (118, "100424"), (124, "0000000015000"), (137, "077"),
                    (159, "0000000014950"), (172, "060324"), (181, "MARIA PAGADORA"), (395, "00002")),
                Linha(400, (0, "9")));

            // The parameterless LerInformacoes must pick the detail starting with "1" and skip the
            // header, which starts with "0", and the trailer "9".
            var r = Assert.Single(new LeitorBancario<RegistroDetalheInterCnab400>(arquivo).LerInformacoes());

            Assert.Equal("1", r.IdentificacaoRegistro);
            Assert.Equal("02", r.TipoInscricaoEmpresa);
            Assert.Equal(112, r.Carteira);
            Assert.Equal(6, r.IdentificacaoOcorrencia);
            Assert.Equal(new DateTime(2024, 3, 5), r.DataOcorrenciaBanco);
            Assert.Equal(new DateTime(2024, 4, 10), r.DataVencimentoTitulo);
            // "0000000015000" is expected as 150.00 although no casas are declared, which matches
            // DadoDecimal's default of two implied decimals.
            Assert.Equal(150.00m, r.ValorTitulo);
            Assert.Equal(149.50m, r.ValorPago);
            Assert.Equal(new DateTime(2024, 3, 6), r.DataCredito);
            // "00002" at 395 fills the last five of the 400 characters and is read as the number
            // 2.
            Assert.Equal(2, r.NumeroSequenciaRegistro);
        }

        [Fact]
        public void JPMorgan400_LeOsDetalhesIniciadosPor29Digitos()
        {
            // In the detail, the values written at 0, 17, 21 and 28 make positions 0 to 28 all
            // digits, the 29 leading digits the test name refers to. The header has only two
            // leading digits and the trailer one.
            var arquivo = Arquivo(
                Linha(400, (0, "02RETORNO01COBRANCA")),
                Linha(400, (0, "10212345678000199"), (17, "0001"), (21, "1234567"), (28, "0"), (62, "000000001234"),
                    (82, "109"), (85, "000000000987"), (106, "0006"), (110, "010224"), (146, "150224"),
                    (152, "0000000009990"), (175, "0000000000150"), (253, "0000000010000"), (266, "0000000000010"),
                    (295, "020224"), (324, "EMPRESA PAGADORA LTDA"), (394, "000002")),
                Linha(400, (0, "9")));

            var r = Assert.Single(new LeitorBancario<RegistroDetalheJPMorganCnab400>(arquivo).LerInformacoes());

            Assert.Equal("000000001234", r.NossoNumero);
            Assert.Equal(987, r.NossoNumeroCorrespondente);
            Assert.Equal(6, r.CodigoOcorrencia);
            Assert.Equal(new DateTime(2024, 2, 1), r.DataOcorrencia);
            Assert.Equal(new DateTime(2024, 2, 15), r.DataVencimentoTitulo);
            Assert.Equal(99.90m, r.ValorTitulo);
            // ValorTarifa is expected as raw text, while ValorTitulo and ValorPago are converted
            // to decimals, so this layout mixes text and decimal fields.
            Assert.Equal("0000000000150", r.ValorTarifa);
            Assert.Equal(100.00m, r.ValorPago);
            Assert.Equal(0.10m, r.JurosMora);
            Assert.Equal(new DateTime(2024, 2, 2), r.DataCredito);
            Assert.Equal("EMPRESA PAGADORA LTDA".PadRight(30), r.NomePagador);
            Assert.Equal("000002", r.SequencialRegistro);
        }

        [Fact]
        public void Sisprime400_LeOsDetalhesIniciadosPor29Digitos()
        {
            // The first write alone is 34 digits and covers the 29 leading digits. The header
            // starts with two digits and the trailer with one.
            var arquivo = Arquivo(
                Linha(400, (0, "02RETORNO01COBRANCA")),
                Linha(400, (0, "1021234567800019900000000000012345"), (70, "00000000123"), (107, "1"), (108, "06"),
                    (110, "010224"), (146, "280224"), (152, "0000000150000"), (240, "0000000000500"),
                    (253, "0000000149500"), (295, "050224"), (394, "000002")),
                Linha(400, (0, "9")));

            var r = Assert.Single(new LeitorBancario<RegistroDetalheSisprimeCnab400>(arquivo).LerInformacoes());

            Assert.Equal("00000000123", r.NossoNumero);
            Assert.Equal(1, r.NumeroCarteira);
            Assert.Equal(6, r.CodigoOcorrencia);
            Assert.Equal(new DateTime(2024, 2, 1), r.DataOcorrencia);
            Assert.Equal(new DateTime(2024, 2, 28), r.DataVencimentoTitulo);
            Assert.Equal(1500.00m, r.ValorTitulo);
            // Descontos "0000000000500" at 240 is expected as 5.00.
            Assert.Equal(5.00m, r.Descontos);
            Assert.Equal(1495.00m, r.ValorPago);
            Assert.Equal(new DateTime(2024, 2, 5), r.DataCredito);
        }

        /// <summary>
        /// One CNAB 240 file holds a file header, a lot header, a segment T detail, a segment U
        /// detail, a lot trailer and a file trailer. The test below reads both record types from
        /// this same text.
        /// </summary>
        private static string ArquivoUnicred240() => Arquivo(
            Linha(240, (0, "13600000")),
            Linha(240, (0, "13600011T01")),
            Linha(240, (0, "1360001300001T 06"), (23, "00000012345678"), (38, "000000000000004567"), (56, "8"),
                (58, "DOC-0001-003   "), (73, "05042024"), (81, "000000000010050"), (96, "136"), (99, "01234"),
                (104, "5"), (198, "000000000000250")),
            Linha(240, (0, "1360001300002U 06"), (17, "000000000000250"), (32, "000000000000100"),
                (77, "000000000010200"), (137, "08042024"), (145, "09042024")),
            Linha(240, (0, "13600015")),
            Linha(240, (0, "13699999")));

        [Fact]
        public void Unicred240_LeOsSegmentosTEUDoMesmoArquivo()
        {
            var arquivo = ArquivoUnicred240();

            // Two readers work over the same text, and each parameterless LerInformacoes must pick
            // only its own segment: T in the first detail and U in the second, each at position
            // 13.
            var t = Assert.Single(new LeitorBancario<RegistroDetalheUnicredCnab240T>(arquivo).LerInformacoes());
            var u = Assert.Single(new LeitorBancario<RegistroDetalheUnicredCnab240U>(arquivo).LerInformacoes());

            Assert.Equal(1, t.NumeroSequencialRegistroLote);
            Assert.Equal("T", t.CodigoSegemento);
            Assert.Equal(6, t.CodigoMovimento);
            // The eighteen digits "000000000000004567" are expected as the long 4567.
            Assert.Equal(4567L, t.NossoNumero);
            Assert.Equal(8, t.DigitoVerificadorNossoNumero);
            Assert.Equal(new DateTime(2024, 4, 5), t.DataVencimento);
            // "000000000010050" at 81 gives 100.50 with two implied decimals.
            Assert.Equal(100.50m, t.ValorNominalTitulo);
            Assert.Equal(136, t.NumeroBanco);
            Assert.Equal(2.50m, t.ValorTarifaCustas);

            Assert.Equal(2, u.NumeroSequencialRegistroLote);
            Assert.Equal(2.50m, u.ValorJurosMultasEncargos);
            Assert.Equal(1.00m, u.ValorDesconto);
            Assert.Equal(102.00m, u.ValorPago);
            Assert.Equal(new DateTime(2024, 4, 8), u.DataOcorrencia);
            Assert.Equal(new DateTime(2024, 4, 9), u.DataRepasse);
        }

        [Fact]
        public void Identificacao_TipoLeOCodigoDoRegistroNaPosicao7DoCnab240_CaracterOInicioDaLinha()
        {
            // Every line starts with "1", and only the detail has "3" at position 7.
            var arquivo = Arquivo(
                Linha(240, (0, "13600000")),
                Linha(240, (0, "1360001300007U 06"), (77, "000000000010200")),
                Linha(240, (0, "13699999")));

            // On a 240-character line, Tipo compares position 7, where the detail has "3", the
            // header "0" and the trailer "9". Caracter compares the start of the line, which is
            // "1" on every line, so it finds nothing.
            var porTipo = new LeitorBancario<RegistroDetalheUnicredCnab240U>(arquivo).LerInformacoes("3", TipoIdentificacao.Tipo);
            var porCaracter = new LeitorBancario<RegistroDetalheUnicredCnab240U>(arquivo).LerInformacoes("3", TipoIdentificacao.Caracter);

            // The sequence "00007" at positions 8 to 12 shows that the picked line is the detail.
            Assert.Equal(7, Assert.Single(porTipo).NumeroSequencialRegistroLote);
            Assert.Empty(porCaracter);
        }

        [Fact]
        public void DataForaDoFormato_Rejeita()
        {
            // The file is a single type "7" line whose date is "31XX24". That text is neither
            // blank nor all zeros, so DadoData calls ParseExact, which throws FormatException.
            var arquivo = Arquivo(Linha(400, (0, "7"), (110, "31XX24")));

            // LerDados is lazy, so this assert holds only if the exception surfaces inside the
            // LerInformacoes call itself rather than when the result is enumerated later.
            Assert.Throws<FormatException>(() =>
                new LeitorBancario<RegistroDetalheBancoBrasilCnab400>(arquivo).LerInformacoes("7", TipoIdentificacao.Tipo));
        }
    }
}
