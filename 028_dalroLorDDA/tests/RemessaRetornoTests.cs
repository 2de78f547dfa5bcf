/*
 * Checks a bank-file generator and reader against fixed positions in the 240-column payment
 * layout, plus one 500-column file. The private builders assemble a company file header, batch
 * headers, transfers and bill payments. Each test passes them to clsRemessa.GerarRemessa with a
 * bank code and reads fields back by zero-based column. The return tests either patch a generated
 * remittance or write raw lines, then feed the text to clsRetorno.loadRetorno and inspect the
 * parsed segment lists. The current culture is pt-BR during every test, because dates are passed
 * to the builders as culture-formatted strings.
 */
using dalroLor_DDA.Arquivo;
using dalroLor_DDA.ContaBancaria;
using dalroLor_DDA.DDA.ServicosBancarios.Segmento_N;
using dalroLor_DDA.DDA.ServicosBancarios.Segmento_O;
using dalroLor_DDA.Entidade;
using dalroLor_DDA.Layout.HeaderArquivo;
using dalroLor_DDA.Layout.HeaderLote;
using dalroLor_DDA.Layout.TrailerArquivo;
using dalroLor_DDA.ServicosBancarios.Segmento_A;
using dalroLor_DDA.ServicosBancarios.Segmento_B;
using dalroLor_DDA.ServicosBancarios.Segmento_J;
using System;
using System.Globalization;
using System.Linq;
using System.Text;
using Xunit;

namespace dalroLorDDA.Tests
{
    /// <summary>
    /// The program runs under a Brazilian culture: dates and amounts go through text in pt-BR.
    /// </summary>
    public class RemessaRetornoTests : IDisposable
    {
        /// <summary>
        /// Field initializers run before the constructor body, so this captures the culture that
        /// was active before the switch to pt-BR.
        /// </summary>
        private readonly CultureInfo _culturaAnterior = CultureInfo.CurrentCulture;

        /// <summary>
        /// xUnit creates a new instance for each test and disposes it afterwards, so every test
        /// runs under pt-BR.
        /// </summary>
        public RemessaRetornoTests()
        {
            // Under pt-BR, DateTime.ToString() puts the day first, so 10 April 2024 becomes
            // "10/04/2024 00:00:00". The expected "10042024" fields depend on that order.
            CultureInfo.CurrentCulture = new CultureInfo("pt-BR");
        }

        public void Dispose()
        {
            // Restores the earlier culture so other test classes do not inherit pt-BR.
            CultureInfo.CurrentCulture = _culturaAnterior;
        }

        /// <summary>
        /// File header shared by every remittance test. The punctuated CNPJ is expected back as the
        /// 14 bare digits "12345678000195" in columns 18–31, and the file date comes out as
        /// "05042024" in columns 143–150.
        /// </summary>
        private static clsHeaderDoArquivo Cabecalho()
        {
            var empresa = new clsEmpresa
            {
                Nome = "EMPRESA PAGADORA LTDA",
                NrCpfCnpj = "12.345.678/0001-95",
                NomeEntidadeEmpresa = "EMPRESA PAGADORA LTDA",
                NrCpfCnpjEntidadeEmpresa = "12.345.678/0001-95",
                NrConvenio = "123456"
            };
            var conta = new clsConta { NomeBanco = "BANCO" };
            conta.Nr_Agencia = "1234-5";
            conta.Nr_Conta = "98765-4";

            return new clsHeaderDoArquivo
            {
                Empresa = empresa,
                Conta = conta,
                InfoArquivo = new clsInformacaoDoArquivo { DataDoArquivo = new DateTime(2024, 4, 5, 10, 30, 0) }
            };
        }

        /// <summary>
        /// Batch header that reuses the file header's company and account. Tests pass 3 for
        /// transfer batches, 31 for bill batches, 11 for lot N and 13 for lot O.
        /// </summary>
        private static clsHeaderDoLote CabecalhoLote(clsHeaderDoArquivo cabecalho, int formaPagamento)
        {
            var lote = new clsHeaderDoLote
            {
                Empresa = cabecalho.Empresa,
                Conta = cabecalho.Conta,
                Endereco = new clsEndereco("RUA DAS FLORES", 100, "SALA 1", "CENTRO", "PORTO ALEGRE", "90000-000", "RS")
            };
            lote.ServicoLote.FormaPagamento = formaPagamento;
            return lote;
        }

        /// <summary>
        /// One transfer paid on 10 April 2024 to a fixed CNPJ and account, paired with an empty
        /// segment B. In the Banco do Brasil file, a B line follows each A line.
        /// </summary>
        private static clsListaA Transferencia(string nome, string seuNumero, double valor)
        {
            var segmentoA = new clsSegmentoA
            {
                Favorecido = new clsEntidade { Nome = nome, NrCpfCnpj = "98.765.432/0001-10" },
                ContaFavorecido = new clsConta { NrBanco = "237" },
                Credito = new clsCredito { SeuNumero = seuNumero, Data = new DateTime(2024, 4, 10).ToString(), ValorPagamento = valor }
            };
            segmentoA.ContaFavorecido.Nr_Agencia = "4321-0";
            segmentoA.ContaFavorecido.Nr_Conta = "12345-6";
            return new clsListaA(segmentoA, new clsSegmentoB());
        }

        /// <summary>
        /// Bill payment due and paid on 15 April 2024. A non-null typed line takes priority and
        /// leaves the barcode unset; otherwise only the barcode is set.
        /// </summary>
        private static clsListaJ Boleto(string codigoBarras, string linhaDigitavel, string seuNumero, double valor)
        {
            var segmentoJ = new clsSegmentoJ
            {
                NomeCedente = "CEDENTE DO BOLETO",
                SeuNumero = seuNumero,
                DataDeVencimento = new DateTime(2024, 4, 15).ToString(),
                DatadePagamento = new DateTime(2024, 4, 15).ToString(),
                ValorTitulo = valor,
                ValorPagamento = valor
            };
            if (linhaDigitavel != null)
                segmentoJ.NrLinhaDigitavel = linhaDigitavel;
            else
                segmentoJ.CodigoBarras = codigoBarras;
            return new clsListaJ { Transacao = segmentoJ };
        }

        /// <summary>
        /// Accepts CRLF or LF endings. Empty entries are dropped, so the trailing newline adds no
        /// line, but a blank line inside the file would also vanish unnoticed.
        /// </summary>
        private static string[] Linhas(string arquivo) =>
            arquivo.Split(new[] { "\r\n", "\n" }, StringSplitOptions.RemoveEmptyEntries);

        /// <summary>
        /// Both ends are inclusive and zero-based, so Campo(l, 18, 31) returns 14 characters.
        /// </summary>
        private static string Campo(string linha, int inicio, int fim) => linha.Substring(inicio, fim - inicio + 1);

        /// <summary>
        /// Overwrites valor.Length characters starting at inicio and keeps the line length. inicio
        /// + valor.Length must not exceed the line, or Substring throws.
        /// </summary>
        private static string Trocar(string linha, int inicio, string valor) =>
            linha.Substring(0, inicio) + valor + linha.Substring(inicio + valor.Length);

        /// <summary>
        /// Banco do Brasil file with one transfer batch of two transfers. The J, O and N batches
        /// are empty, and the expected lines show no trace of them.
        /// </summary>
        private static string RemessaBancoDoBrasil()
        {
            var cabecalho = Cabecalho();
            var loteA = new clsLoteA { headerLote = CabecalhoLote(cabecalho, 3) };
            loteA.Transacoes.Add(Transferencia("JOÃO DA SILVA", "501", 1500.75));
            loteA.Transacoes.Add(Transferencia("MARIA SOUZA", "502", 500.00));

            return new clsRemessa().GerarRemessa("001", cabecalho, loteA, new clsLoteJ(), new LoteO(), new LoteN(), new clsTrailerDoArquivo());
        }

        [Fact]
        public void BancoDoBrasil_RemessaDeTransferencias_LoteAComSegmentosBETotais()
        {
            var linhas = Linhas(RemessaBancoDoBrasil());

            // Every record, headers and trailers included, must be exactly 240 characters.
            Assert.All(linhas, linha => Assert.Equal(240, linha.Length));
            // Column 7 holds the record type. The sequence is file header, batch header, details,
            // batch trailer and file trailer, and the four details are A, B, A, B.
            Assert.Equal(new[] { "0", "1", "3", "3", "3", "3", "5", "9" }, linhas.Select(l => l.Substring(7, 1)));
            // Bank "001", batch "0000" and type "0" for the file header.
            Assert.Equal("00100000", linhas[0].Substring(0, 8));
            Assert.Equal("12345678000195", Campo(linhas[0], 18, 31));
            Assert.Equal("05042024", Campo(linhas[0], 143, 150));
            Assert.Equal("0010001", linhas[1].Substring(0, 7));
            Assert.Equal("C9803042", Campo(linhas[1], 8, 15));

            Assert.Equal("00001A", Campo(linhas[2], 8, 13));
            // The name was built as "JOÃO DA SILVA"; the file is expected to hold it without the
            // accent.
            Assert.Equal("JOAO DA SILVA", Campo(linhas[2], 43, 72).Trim());
            Assert.Equal("501", Campo(linhas[2], 73, 92).Trim());
            Assert.Equal("10042024", Campo(linhas[2], 93, 100));
            // 1500.75 is written in cents and zero-padded to 15 digits: 150075.
            Assert.Equal("000000000150075", Campo(linhas[2], 119, 133));
            // Columns 8–13 hold the sequence number within the batch plus the segment letter, so
            // the B after the first A is number 2.
            Assert.Equal("00002B", Campo(linhas[3], 8, 13));
            Assert.Equal("00003A", Campo(linhas[4], 8, 13));
            Assert.Equal("000000000050000", Campo(linhas[4], 119, 133));

            // Batch record count of 6: the header, four details and the trailer.
            Assert.Equal("000006", Campo(linhas[6], 17, 22));
            // The batch total is 1500.75 + 500.00 = 2000.75, written in cents in 18 digits.
            Assert.Equal("000000000000200075", Campo(linhas[6], 23, 40));
            Assert.Equal("00199999", linhas[7].Substring(0, 8));
            // One batch and 8 records in the whole file, both headers and both trailers included.
            Assert.Equal("000001", Campo(linhas[7], 17, 22));
            Assert.Equal("000008", Campo(linhas[7], 23, 28));
        }

        [Fact]
        public void BancoDoBrasil_LotesAEJ_CadaTrailerDeLoteContaESomaOSeu()
        {
            var cabecalho = Cabecalho();
            var loteA = new clsLoteA { headerLote = CabecalhoLote(cabecalho, 3) };
            loteA.Transacoes.Add(Transferencia("MARIA SOUZA", "501", 1500.75));
            var loteJ = new clsLoteJ { headerLote = CabecalhoLote(cabecalho, 31) };
            loteJ.Transacoes.Add(Boleto("34191790010104351004791020150008291070026000", null, "601", 260.00));

            var linhas = Linhas(new clsRemessa().GerarRemessa("001", cabecalho, loteA, loteJ, new LoteO(), new LoteN(), new clsTrailerDoArquivo()));

            // Lot A is written before lot J, and each batch has its own header and trailer.
            Assert.Equal(new[] { "0", "1", "3", "3", "5", "1", "3", "3", "5", "9" }, linhas.Select(l => l.Substring(7, 1)));
            // The bill batch is numbered 0002 because it follows the transfer batch.
            Assert.Equal("0010002", linhas[8].Substring(0, 7));
            // Both batches count 4 records. For A that is the header, A, B and trailer; for J it
            // is the header, two detail lines and the trailer.
            Assert.Equal("000004", Campo(linhas[4], 17, 22));
            Assert.Equal("000000000000150075", Campo(linhas[4], 23, 40));
            Assert.Equal("000004", Campo(linhas[8], 17, 22));
            // The J trailer sums only its own 260.00, not the 1500.75 from lot A.
            Assert.Equal("000000000000026000", Campo(linhas[8], 23, 40));
            // Two batches and 10 records in the file.
            Assert.Equal("000002", Campo(linhas[9], 17, 22));
            Assert.Equal("000010", Campo(linhas[9], 23, 28));
        }

        [Fact]
        public void Itau_RemessaDeBoletos_LoteJComJ52ETotais()
        {
            var cabecalho = Cabecalho();
            var loteJ = new clsLoteJ { headerLote = CabecalhoLote(cabecalho, 31) };
            loteJ.Transacoes.Add(Boleto("34191790010104351004791020150008291070026000", null, "601", 260.00));
            // This bill passes only a typed line. The test expects a 44-character barcode in
            // columns 17–60, rebuilt from that line.
            loteJ.Transacoes.Add(Boleto(null, "23793381286000782713695000063305975520000370000", "602", 3700.00));

            var remessa = new clsRemessa();
            var linhas = Linhas(remessa.GerarRemessa("341", cabecalho, new clsLoteA(), loteJ, new LoteO(), new LoteN(), new clsTrailerDoArquivo()));

            Assert.All(linhas, linha => Assert.Equal(240, linha.Length));
            // Each bill gives two detail lines; the second is checked below as carrying "52" in
            // columns 17–18.
            Assert.Equal(new[] { "0", "1", "3", "3", "3", "3", "5", "9" }, linhas.Select(l => l.Substring(7, 1)));
            Assert.Equal("12345678000195", Campo(linhas[0], 18, 31));
            Assert.Equal("C2031040", Campo(linhas[1], 8, 15));

            Assert.Equal("00001J", Campo(linhas[2], 8, 13));
            Assert.Equal("34191790010104351004791020150008291070026000", Campo(linhas[2], 17, 60));
            // The due date is expected as ddMMyyyy in columns 91–98, taken from the pt-BR date
            // string.
            Assert.Equal("15042024", Campo(linhas[2], 91, 98));
            Assert.Equal("000000000026000", Campo(linhas[2], 99, 113));
            Assert.Equal("52", Campo(linhas[3], 17, 18));
            Assert.Equal("00002J", Campo(linhas[4], 8, 13));
            Assert.Equal("23799755200003700003381260007827139500006330", Campo(linhas[4], 17, 60));
            Assert.Equal("000000000370000", Campo(linhas[4], 99, 113));

            Assert.Equal("000006", Campo(linhas[6], 17, 22));
            // The trailer sums 260.00 + 3700.00 = 3960.00, written as 396000 in 18 digits.
            Assert.Equal("000000000000396000", Campo(linhas[6], 23, 40));
            Assert.Equal("000001", Campo(linhas[7], 17, 22));
            Assert.Equal("000008", Campo(linhas[7], 23, 28));
        }

        [Fact]
        public void Caixa_LotesAJN_CadaLoteComNumeroTrailerETotaisProprios()
        {
            var cabecalho = Cabecalho();
            var loteA = new clsLoteA { headerLote = CabecalhoLote(cabecalho, 3) };
            loteA.Transacoes.Add(Transferencia("MARIA SOUZA", "501", 1500.75));
            var loteJ = new clsLoteJ { headerLote = CabecalhoLote(cabecalho, 31) };
            loteJ.Transacoes.Add(Boleto("34191790010104351004791020150008291070026000", null, "601", 260.00));
            var loteN = new LoteN { HeaderLote = CabecalhoLote(cabecalho, 11) };

            var arquivo = new clsRemessa().GerarRemessa("104", cabecalho, loteA, loteJ, new LoteO(), loteN, new clsTrailerDoArquivo());
            var linhas = Linhas(arquivo);

            // Linhas would hide a blank line, so the raw text is checked for two newlines in a
            // row.
            Assert.DoesNotContain(Environment.NewLine + Environment.NewLine, arquivo);
            // Lot N has no transactions yet still produces a header and trailer as a third batch.
            Assert.Equal(new[] { "0", "1", "3", "3", "5", "1", "3", "3", "5", "1", "5", "9" }, linhas.Select(l => l.Substring(7, 1)));
            Assert.All(linhas.Skip(5).Take(4), l => Assert.Equal("1040002", l.Substring(0, 7)));
            Assert.All(linhas.Skip(9).Take(2), l => Assert.Equal("1040003", l.Substring(0, 7)));
            Assert.Equal("000004", Campo(linhas[8], 17, 22));
            Assert.Equal("000000000000026000", Campo(linhas[8], 23, 40));
            // Three batches and 12 records: 1 + 4 + 4 + 2 + 1.
            Assert.Equal("000003", Campo(linhas[11], 17, 22));
            Assert.Equal("000012", Campo(linhas[11], 23, 28));
        }

        [Fact]
        public void Itau_LotesJEO_NoMesmoArquivoComContaDeLotes()
        {
            var cabecalho = Cabecalho();
            var loteJ = new clsLoteJ { headerLote = CabecalhoLote(cabecalho, 31) };
            loteJ.Transacoes.Add(Boleto("34191790010104351004791020150008291070026000", null, "601", 260.00));
            // A utility bill carries no due date.
            var loteO = new LoteO { HeaderLote = CabecalhoLote(cabecalho, 13) };
            // A single segment O payment of 123.45.
            var conta = new ListaO();
            conta.Transacao.CodigoBarras = "83640000001234500481003612345678901234567890";
            conta.Transacao.NomeConcessionaria = "AGUA E ESGOTO";
            conta.Transacao.SeuNumero = "701";
            conta.Transacao.NumeroNotaFiscal = "";
            conta.Transacao.DatadePagamento = new DateTime(2024, 4, 15).ToString();
            conta.Transacao.ValorTitulo = 123.45;
            conta.Transacao.ValorPago = 123.45;
            loteO.Transacoes.Add(conta);

            var linhas = Linhas(new clsRemessa().GerarRemessa("341", cabecalho, new clsLoteA(), loteJ, loteO, new LoteN(), new clsTrailerDoArquivo()));

            Assert.All(linhas, linha => Assert.Equal(240, linha.Length));
            // Lot O has one detail line and no continuation record.
            Assert.Equal(new[] { "0", "1", "3", "3", "5", "1", "3", "5", "9" }, linhas.Select(l => l.Substring(7, 1)));
            // Bank 341, batch 0002, type 3, sequence 00001 and segment O.
            Assert.Equal("3410002300001O", linhas[6].Substring(0, 14));
            // The payment date is in columns 136–143.
            Assert.Equal("15042024", Campo(linhas[6], 136, 143));
            Assert.Equal("000003", Campo(linhas[7], 17, 22));
            // 123.45 in cents, 12345, padded to 18 digits.
            Assert.Equal("000000000000012345", Campo(linhas[7], 23, 40));
            // The O batch counts 3 records. The file counts 2 batches and 9 records.
            Assert.Equal("000002", Campo(linhas[8], 17, 22));
            Assert.Equal("000009", Campo(linhas[8], 23, 28));
        }

        [Fact]
        public void HSBC_LotesAEJ_LinhasDe240TotaisPorLoteEContaDeLotes()
        {
            var cabecalho = Cabecalho();
            var loteA = new clsLoteA { headerLote = CabecalhoLote(cabecalho, 3) };
            var transferencia = Transferencia("MARIA SOUZA", "501", 1500.75);
            // Sets the payee's bank to 399 after the transfer is built. The expected sequence
            // below then has a single detail line in lot A.
            transferencia.Transacao.ContaFavorecido.NrBanco = "399";
            loteA.Transacoes.Add(transferencia);
            var loteJ = new clsLoteJ { headerLote = CabecalhoLote(cabecalho, 31) };
            var boleto = Boleto("34191790010104351004791020150008291070026000", null, "601", 260.00);
            boleto.Transacao.Desconto = 10.00;
            boleto.Transacao.ValorPagamento = 250.00;
            loteJ.Transacoes.Add(boleto);

            var linhas = Linhas(new clsRemessa().GerarRemessa("399", cabecalho, loteA, loteJ, new LoteO(), new LoteN(), new clsTrailerDoArquivo()));

            Assert.All(linhas, linha => Assert.Equal(240, linha.Length));
            Assert.Equal(new[] { "0", "1", "3", "5", "1", "3", "3", "5", "9" }, linhas.Select(l => l.Substring(7, 1)));
            Assert.Equal("10042024", Campo(linhas[2], 93, 100));
            // For this bank the test reads the transfer amount from 13 digits at columns 121–133,
            // not 15 digits from column 119.
            Assert.Equal("0000000150075", Campo(linhas[2], 121, 133));
            Assert.Equal("000000000000150075", Campo(linhas[3], 23, 40));
            // The J trailer sums the paid 250.00, not the title's 260.00.
            Assert.Equal("000000000000025000", Campo(linhas[7], 23, 40));
            Assert.Equal("000002", Campo(linhas[8], 17, 22));
        }

        [Fact]
        public void Bradesco_BoletoComDesconto_TrailerSomaOValorPago()
        {
            var cabecalho = Cabecalho();
            var loteJ = new clsLoteJ { headerLote = CabecalhoLote(cabecalho, 31) };
            var boleto = Boleto("34191790010104351004791020150008291070026000", null, "601", 260.00);
            boleto.Transacao.Desconto = 10.00;
            boleto.Transacao.ValorPagamento = 250.00;
            loteJ.Transacoes.Add(boleto);

            var linhas = Linhas(new clsRemessa().GerarRemessa("237", cabecalho, new clsLoteA(), loteJ, new LoteO(), new LoteN(), new clsTrailerDoArquivo()));

            // Bank 237 produces 500-character lines, not 240.
            Assert.All(linhas, linha => Assert.Equal(500, linha.Length));
            Assert.Equal("9", linhas[2].Substring(0, 1));
            // The line starting with "9" holds 25000, the amount paid after the 10.00 discount, in
            // 17 digits at columns 7–23.
            Assert.Equal("00000000000025000", Campo(linhas[2], 7, 23));
        }

        [Fact]
        public void Retorno_BancoDoBrasil_LeOsSegmentosAComOcorrencia()
        {
            // The bank answers with the remittance's lines, the real payment and an occurrence code.
            var linhas = Linhas(RemessaBancoDoBrasil())
                .Select(l => l.Substring(13, 1) == "A"
                    ? Trocar(Trocar(Trocar(l, 154, "11042024"), 162, Campo(l, 119, 133)), 230, Campo(l, 73, 92).Trim() == "501" ? "00        " : "01        ")
                    : l);
            // Rejoins the lines with CRLF and a trailing CRLF, so the reader sees a complete file.
            var arquivo = string.Join("\r\n", linhas) + "\r\n";

            var retorno = new clsRetorno();
            // The reader is given only the text; the second argument is null.
            retorno.loadRetorno(arquivo, null);

            // Both A lines are read, and the B lines are not counted as A segments.
            Assert.Equal(2, retorno.lstSegmentoA.Count);
            var pago = retorno.lstSegmentoA[0];
            Assert.Equal("501", pago.Credito.SeuNumero);
            Assert.Equal(1500.75, pago.Credito.ValorPagamento);
            Assert.Equal(1500.75, pago.Credito.ValorRealPagamento);
            // The patched real payment date "11042024" is read back as "11/04/2024".
            Assert.Equal("11/04/2024", pago.Credito.DataRealPagamento);
            // The occurrence is the two-digit code followed by " - " and a description. Code 00
            // was given to number 501, and 01 to the other transfer.
            Assert.StartsWith("00 - ", pago.Ocorrencia);
            Assert.StartsWith("01 - INSUFICIÊNCIA DE FUNDOS", retorno.lstSegmentoA[1].Ocorrencia);
            Assert.Empty(retorno.lstSegmentoJ);
        }

        [Fact]
        public void Retorno_Banrisul_PassaPeloLeitorDeArquivoEViraSegmentoA()
        {
            // Builds a detail line of 240 spaces and writes each field at its zero-based column.
            // Por replaces exactly as many characters as the value has.
            var detalhe = new StringBuilder(new string(' ', 240));
            void Por(int posicao, string valor) { detalhe.Remove(posicao, valor.Length); detalhe.Insert(posicao, valor); }
            // Bank 041, batch 0001, record type 3, sequence 00001, segment A.
            Por(0, "0410001300001A000");
            Por(17, "041");
            Por(20, "00850");
            Por(29, "0000000123456");
            Por(43, "FORNECEDOR DE PORTO ALEGRE");
            Por(73, "000000000004321");
            Por(93, "05042024");
            Por(101, "BRL");
            Por(119, "000000000010050");
            Por(134, "NOSSONUMERO000000001");
            Por(154, "06042024");
            Por(162, "000000000010050");
            Por(203, "00012345678901");
            Por(230, "00        ");
            // The file has a file header, a batch header, the detail line, a batch trailer and a
            // file trailer, each padded to 240 characters.
            var arquivo = string.Join("\r\n",
                "04100000".PadRight(240, ' '),
                "04100011C2001".PadRight(240, ' '),
                detalhe.ToString(),
                "04100015".PadRight(240, ' '),
                "04199999".PadRight(240, ' ')) + "\r\n";

            var retorno = new clsRetorno();
            retorno.loadRetorno(arquivo, null);

            var segmento = Assert.Single(retorno.lstSegmentoA);
            Assert.Equal("041", segmento.Controle.NrBanco);
            Assert.Equal(1, segmento.Controle.Lote);
            Assert.Equal("A", segmento.Servico.Segmento);
            // The 15-digit field is read as "4321", without its leading zeros.
            Assert.Equal("4321", segmento.Credito.SeuNumero);
            // The scheduled payment date is kept as the raw ddMMyyyy text.
            Assert.Equal("05042024", segmento.Credito.DataPagamento);
            Assert.Equal(100.50, segmento.Credito.ValorPagamento);
            Assert.Equal(100.50, segmento.Credito.ValorRealPagamento);
            Assert.Equal("NOSSONUMERO000000001", segmento.Credito.NossoNumero);
            // The payee name keeps its padding to 30 characters rather than being trimmed.
            Assert.Equal("FORNECEDOR DE PORTO ALEGRE".PadRight(30), segmento.Favorecido.Nome);
        }

        [Fact]
        public void Retorno_Banrisul_PagamentoPendenteComDataEValorZerados()
        {
            // Same patching as above, using Trocar. The real date is all zeros and the real amount
            // is zero, as for a payment not yet made.
            var detalhe = new string(' ', 240);
            foreach (var (posicao, valor) in new[] { (0, "0410001300001A000"), (17, "041"), (43, "FORNECEDOR PENDENTE"),
                (73, "000000000004322"), (93, "05042024"), (101, "BRL"), (119, "000000000010050"),
                (154, "00000000"), (162, "000000000000000"), (230, "00        ") })
                detalhe = Trocar(detalhe, posicao, valor);
            // Only a file header, the detail and a file trailer; there is no batch header or batch
            // trailer.
            var arquivo = string.Join("\r\n", "04100000".PadRight(240, ' '), detalhe, "04199999".PadRight(240, ' ')) + "\r\n";

            var retorno = new clsRetorno();
            retorno.loadRetorno(arquivo, null);

            var segmento = Assert.Single(retorno.lstSegmentoA);
            // The scheduled 100.50 is still read, while the zero fields give a real amount of 0
            // and an empty real date.
            Assert.Equal(100.50, segmento.Credito.ValorPagamento);
            Assert.Equal(0, segmento.Credito.ValorRealPagamento);
            Assert.Equal("", segmento.Credito.DataRealPagamento);
        }
    }
}
