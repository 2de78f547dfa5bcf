/*
 * Tests the Santander CNAB 240 remittance. The constructor seeds, in the dbo schema, agreement
 * 8201 with its bank data and a remittance folder, two payers, and four remittance rows. Only two
 * rows, both on agreement 8201, are marked by X_BAIXAR. RemessaSantander generates the file and
 * returns its path. The main test reads the file back, checks fixed-width fields by position, and
 * then checks that the agreement's stored remittance number advanced. The theory covers the two
 * refusal messages.
 */
using System;
using System.IO;
using System.Linq;
using Mivorio.Empresarial.Negocios.Exportacoes.Remessas.Santander;
using MivorioEmpresarial.Tests.BancoDados;
using MivorioEmpresarial.Tests.Servicos;
using Xunit;

namespace MivorioEmpresarial.Tests.Regras026
{
    [Collection(BancoDadosColecao.Nome)]
    public class RemessaSantanderTests : IClassFixture<EsquemaDbo>, IDisposable
    {
        /// <summary>
        /// Unique per test instance and never created by the test, so finding the file inside it
        /// shows the service creates the folder. Dispose removes the folder only when it exists.
        /// </summary>
        private readonly string _pasta = Path.Combine(Path.GetTempPath(), "remessa-santander-" + Guid.NewGuid().ToString("N"));

        public RemessaSantanderTests(BancoDadosFixture banco, EsquemaDbo dbo)
        {
            BancoRegras026.Preparar(banco);
            dbo.Limpar();
            BancoServicos.Executar($@"
INSERT INTO DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO (CD_CONVENIO, NR_REMESSA, NR_CPFCNPJ_FILIAL, NR_CONVENIO, DS_FILIAL, NR_AGENCIA, NR_AGENCIA_DV,
    NR_CONTACORRENTE, NR_CONTACORRENTE_DV, NR_CARTEIRA, CD_COMANDO)
    VALUES (8201, 41, '12.345.678/0001-95', '123456789012345', 'Empresa Teste Ltda', '1234', '5', '13000123', '7', '101', 6);
INSERT INTO DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS (CD_CONVENIO, DS_CAMINHO_REMESSA, NR_REMESSA) VALUES (8201, '{_pasta}', 41), (8202, NULL, 1);
INSERT INTO DBO.SEL_ENTIDADES (CD_ENTIDADE, NR_CPFCNPJ, DS_ENTIDADE, DS_ENDERECO, NR_NUMERO, DS_BAIRRO, NR_CEP, DS_CIDADE, DS_UF) VALUES
    (8201, '11.222.333/0001-81', 'Cliente Um S.A.', 'Rua das Flores', '120', 'Centro', '88010-000', 'Florianopolis', 'SC'),
    (8202, '123.456.789-09', 'José Dois', 'Av. Brasil', '5', 'Aldeota', '60100-100', 'Fortaleza', 'CE');
INSERT INTO DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA (CD_CONVENIO, X_BAIXAR, CD_LANCAMENTO, NR_PARCELA, CD_ENTIDADE, CD_COMANDO, VL_SALDO, VL_PARCELA,
    DT_VENCIMENTO, DT_EMISSAO, PR_JUROS_BOLETO, PR_DESC_BOLETO, NR_DIAS_DESCONTO_BOLETO, NR_DIAS_PROTESTO, PR_MULTA_BOLETO, NR_NOSSO_NUMERO, NR_DOCUMENTO) VALUES
    (8201, 1, 4567, 2, 8201, 1, 1500.50, 2000, '2026-03-31', '2026-03-01', 3, 2, 5, 5, 2, '123', 'nf100-2'),
    (8201, 1, 4568, 1, 8202, NULL, 0, 80.10, '2026-04-30', '2026-03-02', 0, 0, 0, 0, 0, '124', 'NF101-1'),
    (8201, 0, 4569, 1, 8202, NULL, 0, 10, '2026-04-30', '2026-03-02', 0, 0, 0, 0, 0, '125', 'NF102-1'),
    (8202, 0, 4570, 1, 8202, NULL, 0, 10, '2026-04-30', '2026-03-02', 0, 0, 0, 0, 0, '126', 'NF103-1');");
        }

        public void Dispose()
        {
            if (Directory.Exists(_pasta))
                Directory.Delete(_pasta, true);
        }

        private static string RemessaSantander(int convenio)
        {
            using (var contexto = ConexaoNomesMaiusculos.CriarContexto())
                return new GeracaoRemessaSantanderServico(contexto, 82, convenio).RemessaSantander();
        }

        [Fact]
        public void RemessaCnab240DosTitulosMarcadosNaPastaDoConvenio()
        {
            var arquivo = RemessaSantander(8201);

            Assert.Equal(_pasta, Path.GetDirectoryName(arquivo));
            Assert.StartsWith("REM_SANTANDER_82_8201_", Path.GetFileName(arquivo));
            var linhas = File.ReadAllLines(arquivo);
            Assert.Equal(10, linhas.Length); // file header, batch header, P/Q/R twice, batch and file trailers
            Assert.All(linhas, l => Assert.Equal(240, l.Length));
            // The first seven characters are the bank code 033 followed by the batch number. It is
            // 0000 for the file header, 0001 for every batch record and 9999 for the file trailer.
            Assert.Equal(new[] { "0330000", "0330001", "0330001", "0330001", "0330001", "0330001", "0330001", "0330001", "0330001", "0339999" },
                linhas.Select(l => l.Substring(0, 7)));
            var hoje = DateTime.Today.ToString("ddMMyyyy");

            string arquivoHeader = linhas[0], loteHeader = linhas[1];
            // The agreement's CNPJ 12.345.678/0001-95 is reduced to digits and zero-padded to 15,
            // after the registration type 2.
            Assert.Equal("0" + new string(' ', 8) + "2" + "012345678000195" + "123456789012345", arquivoHeader.Substring(7, 40));
            Assert.Equal("EMPRESA TESTE LTDA", arquivoHeader.Substring(72, 30).TrimEnd());
            Assert.Equal("BANCO SANTANDER", arquivoHeader.Substring(102, 30).TrimEnd());
            // The stored remittance number 41 plus one gives 42, which is also written back, as
            // the last assertion checks.
            Assert.Equal("1" + hoje + new string(' ', 6) + "000042" + "040", arquivoHeader.Substring(142, 24)); // remittance number: the agreement's next
            Assert.Equal("1R01  030 2" + "012345678000195", loteHeader.Substring(7, 26));
            Assert.Equal("123456789012345", loteHeader.Substring(53, 15));
            Assert.Equal("00000042" + hoje, loteHeader.Substring(183, 16));

            // First instalment: balance, interest a day, discount up to 5 days before, protest, fine; payer with a CNPJ.
            string p1 = linhas[2], q1 = linhas[3], r1 = linhas[4];
            // Agency 1234 and digit 5 join as 12345, and account 13000123-7 becomes 0130001237.
            // Our number 123 pads to 13 digits and the document is upper-cased. The amount is the
            // 1500.50 balance in cents, 150050, padded to 15.
            Assert.Equal("300001P 01" + "12345" + "0130001237" + "0130001237" + "  " + "0000000000123" + "1" + "11  " + "NF100-2".PadRight(15)
                + "31032026" + "000000000150050" + "00000" + " 02N" + "01032026", p1.Substring(7, 110));
            // The daily interest of 1.50 equals 3 % of 1500.50 over 30 days, 1.5005, taken to
            // cents. The discount date is 5 days before 31 March, which is 26 March, and 30.01 is
            // 2 % of 1500.50.
            Assert.Equal("1" + "31032026" + "000000000000150" + "1" + "26032026" + "000000000003001" + new string('0', 30), p1.Substring(117, 78));
            // The launch 4567, padded to ten digits, and instalment 2, padded to three, follow the
            // two-letter prefix.
            Assert.Equal("CR0000004567002", p1.Substring(195, 25).TrimEnd());
            Assert.Equal("105" + "300000", p1.Substring(220, 9)); // protest in 5 days
            // Payer 8201's CNPJ gives type 2 and the digits 011222333000181, and the name is
            // upper-cased.
            Assert.Equal("300002Q 01" + "2" + "011222333000181" + "CLIENTE UM S.A.", q1.Substring(7, 41));
            Assert.Equal("RUA DAS FLORES 120", q1.Substring(73, 40).TrimEnd());
            // The CEP keeps only its digits and the city is upper-cased, each field padded to its
            // width.
            Assert.Equal("CENTRO".PadRight(15) + "88010000" + "FLORIANOPOLIS".PadRight(15) + "SC", q1.Substring(113, 40));
            Assert.Equal("300003R 01", r1.Substring(7, 10));
            Assert.Equal("2" + "31032026" + "000000000000200", r1.Substring(65, 24)); // fine: 2 %, from the due date

            // Second instalment: no balance (the instalment's value), the agreement's command, no interest, discount, protest or fine; payer with a CPF.
            string p2 = linhas[5], q2 = linhas[6], r2 = linhas[7];
            // This row's CD_COMANDO is NULL, so the agreement's command 6 is used.
            Assert.Equal("300004P 06", p2.Substring(7, 10));
            // A zero balance falls back to the instalment value, so 80.10 is written as 8010.
            Assert.Equal("30042026" + "000000000008010", p2.Substring(77, 23));
            Assert.Equal("3" + "00000000" + "000000000000000" + "0" + "00000000" + "000000000000000", p2.Substring(117, 48));
            Assert.Equal("000", p2.Substring(220, 3));
            // The CPF 123.456.789-09 gives type 1 and its digits padded to 15. The accent in José
            // is removed along with the upper-casing.
            Assert.Equal("1" + "000012345678909" + "JOSE DOIS", q2.Substring(17, 25));
            Assert.Equal("0" + "00000000" + "000000000000000", r2.Substring(65, 24));

            Assert.Equal("0330001" + "5" + new string(' ', 9) + "000008", linhas[8].Substring(0, 23)); // batch: its header, 6 segments, its trailer
            Assert.Equal("0339999" + "9" + new string(' ', 9) + "000001" + "000010", linhas[9].Substring(0, 29));

            // Only agreement 8201's NR_REMESSA advances; agreement 8202 stays at 1.
            Assert.Equal(new[] { 42, 1 }, BancoRegras026.Ler<int>("SELECT NR_REMESSA FROM DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS ORDER BY CD_CONVENIO"));
        }

        [Theory]
        [InlineData(8299, "Convênio 8299 não encontrado.")]
        [InlineData(8202, "Nenhum título selecionado para a remessa.")]
        public void SemConvenioOuSemTituloMarcadoNaoHaRemessa(int convenio, string mensagem)
        {
            // Agreement 8202 gets its bank data here, but its only row is unmarked, so the
            // no-title message replaces the missing-agreement one. Agreement 8299 exists in
            // neither table.
            if (convenio == 8202)
                BancoServicos.Executar("INSERT INTO DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO (CD_CONVENIO, NR_REMESSA) VALUES (8202, 1)");

            var erro = Assert.Throws<InvalidOperationException>(() => RemessaSantander(convenio));

            Assert.Equal(mensagem, erro.Message);
        }
    }
}
