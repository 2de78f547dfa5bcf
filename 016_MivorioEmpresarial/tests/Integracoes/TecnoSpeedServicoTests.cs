/*
 * Runs the NFS-e and customer requests of the third-party service class against a local API server
 * that accepts one transmission token. Each test checks the invoice row every step leaves behind
 * and the files it downloads. The constructor points the static RestService.UrlBase at this test's
 * server and stores the same token in the branch settings, so requests are accepted unless a test
 * changes the token. One database context per test is shared by the service and by Nota(), and
 * Dispose closes it before the server.
 */
using System;
using System.IO;
using System.Linq;
using System.Text;
using System.Threading.Tasks;
using IntegradorTerceiroDocFiscal.ApiServices;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Faturamento.Enumeradores;
using Mivorio.Empresarial.EstruturaBaseApi.Excecoes;
using Mivorio.Empresarial.Negocios.Integracoes.TecnoSpeed;
using MivorioEmpresarial.Tests.BancoDados;
using PlugNotasApi;
using Xunit;

namespace MivorioEmpresarial.Tests.Integracoes
{
    /// <summary>
    /// The invoice screens' NFS-e jobs through TecnoSpeedServico, as 026 calls them, against the stand-in of
    /// the third-party API (RestService.UrlBase points at it) and the invoice rows of the test database.
    /// </summary>
    [Collection(BancoDadosColecao.Nome)]
    public class TecnoSpeedServicoTests : IDisposable
    {
        /// <summary>
        /// The token given both to the server and to the settings row.
        /// </summary>
        private const string Token = "token-transmissao-filial-1";
        private readonly PlugNotasApiServer _api = new PlugNotasApiServer(Token);
        private readonly BancoContexto _contexto;

        public TecnoSpeedServicoTests(BancoDadosFixture banco)
        {
            RestService.UrlBase = _api.BaseUrl;
            BancoIntegracoes.Preparar(Token);
            // Shared by every service the test creates and by Nota().
            _contexto = new BancoContexto();
        }

        public void Dispose()
        {
            _contexto.Dispose();
            _api.Dispose();
        }

        /// <summary>
        /// A new service for each call, built over the singleton repository and the shared context.
        /// </summary>
        private TecnoSpeedServico Servico() =>
            new TecnoSpeedServico(RepositorioBaseEmpresarial.ObterInstancia, BancoIntegracoes.Empresa, BancoIntegracoes.Filial, _contexto);

        /// <summary>
        /// Projects only the fields the tests compare into a new NotaFiscal.
        /// </summary>
        private NotaFiscal Nota() =>
            _contexto.GetTable<NotaFiscal>().Where(x => x.Codigo == BancoIntegracoes.Nota)
                .Select(x => new NotaFiscal { Codigo = x.Codigo, StatusNfse = x.StatusNfse, IdRetornoTecnoSpeed = x.IdRetornoTecnoSpeed, NumeroNfse = x.NumeroNfse, CodigoVerificacaoNfse = x.CodigoVerificacaoNfse, CancelamentoNfse = x.CancelamentoNfse })
                .First();

        private void EmitirEAutorizar()
        {
            // Issues the invoice with true as the second argument, for tests that need an invoice
            // the API already holds.
            Servico().CriarTecnoSpeedNfseRequisicoes().EmitirNotaFiscal(BancoIntegracoes.Nota, true);
        }

        [Fact]
        public async Task EmiteENaConsultaAutorizaANota()
        {
            // With false, the invoice is only sent: it is left in processing with the id the API
            // returned, and the query below moves it to authorised.
            Servico().CriarTecnoSpeedNfseRequisicoes().EmitirNotaFiscal(BancoIntegracoes.Nota, false);

            var enviada = Nota();
            Assert.Equal(StatusNfse.EmProcessamento, enviada.StatusNfse);
            Assert.False(string.IsNullOrEmpty(enviada.IdRetornoTecnoSpeed));

            await Servico().CriarTecnoSpeedNfseRequisicoes().ConsultarNotaFiscal(BancoIntegracoes.Nota);

            var autorizada = Nota();
            Assert.Equal(StatusNfse.Autorizado, autorizada.StatusNfse);
            Assert.Equal("1", autorizada.NumeroNfse);
            // The comparison relies on the server's verification code being the first eight
            // characters of the id, upper-cased.
            Assert.Equal(enviada.IdRetornoTecnoSpeed.Substring(0, 8).ToUpperInvariant(), autorizada.CodigoVerificacaoNfse);

            // What the API holds is the invoice as the database has it: branch, customer and both services.
            var xml = Servico().CriarTecnoSpeedNfseRequisicoes().BaixarXml(BancoIntegracoes.Nota);
            // BaixarXml returns a file name of the form NFSE_{invoice}_{id}.xml, which lives in
            // the Arquivos folder of the base directory.
            var conteudo = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Arquivos", xml));
            Assert.Equal($"NFSE_{BancoIntegracoes.Nota}_{enviada.IdRetornoTecnoSpeed}.xml", xml);
            Assert.Contains($"<Prestador>{BancoIntegracoes.CnpjFilial}</Prestador>", conteudo);
            Assert.Contains($"<Tomador>{BancoIntegracoes.CnpjCliente}</Tomador>", conteudo);
            // 100 + 50 from the two service items.
            Assert.Contains("<ValorServicos>150.00</ValorServicos>", conteudo);
        }

        [Fact]
        public void ReenvioDeNotaJaRecebidaPelaApiRetomaOIdDela()
        {
            EmitirEAutorizar();
            var primeira = Nota().IdRetornoTecnoSpeed;
            // Clears the id and resets the status to 0, as if the invoice had never been sent,
            // while the API still holds it.
            BancoIntegracoes.Executar($"UPDATE TBL_NOTAS_FATURAMENTO SET DS_ID_RETORNO_TECNOSPEED = NULL, CD_STATUS_NFSE = 0 WHERE CD_LANCAMENTO = {BancoIntegracoes.Nota}");

            Servico().CriarTecnoSpeedNfseRequisicoes().EmitirNotaFiscal(BancoIntegracoes.Nota, false);

            // The second issue takes back the id the API already had instead of creating another.
            Assert.Equal(primeira, Nota().IdRetornoTecnoSpeed);
        }

        [Fact]
        public void NotaRecusadaPelaApiLevantaAMensagemEFicaSemEnvio()
        {
            // An invoice with no service items fails the API's validation.
            BancoIntegracoes.Executar($"DELETE FROM TBL_NOTAS_FATURAMENTO_SERVICOS WHERE CD_LANCAMENTO = {BancoIntegracoes.Nota}");

            var erro = Assert.Throws<ApiRequisicaoExcecao>(() => Servico().CriarTecnoSpeedNfseRequisicoes().EmitirNotaFiscal(BancoIntegracoes.Nota, false));

            Assert.Contains("Falha na validação do JSON de NFSe", erro.Message);
            Assert.Contains("[0].servico", erro.Message);
            // A refused issue leaves neither a status change nor an id on the row.
            Assert.Equal(StatusNfse.NaoEnviado, Nota().StatusNfse);
            Assert.Null(Nota().IdRetornoTecnoSpeed);
        }

        [Fact]
        public void ChaveDaFilialRecusadaLevantaErro()
        {
            // The settings token no longer matches the one the server accepts.
            BancoIntegracoes.Executar($"UPDATE TBL_NFSE_CONFIGURACOES SET DS_TOKEN_TRANSMISSAO = 'outra-chave' WHERE CD_EMPRESA = {BancoIntegracoes.Empresa}");

            var erro = Assert.Throws<ApiRequisicaoExcecao>(() => Servico().CriarTecnoSpeedNfseRequisicoes().EmitirNotaFiscal(BancoIntegracoes.Nota, false));

            Assert.Contains("Token de acesso inválido", erro.Message);
        }

        [Fact]
        public void CancelaANotaEUmSegundoCancelamentoERecusado()
        {
            EmitirEAutorizar();

            // Cancelling writes the cancelled status and the cancellation flag to the row.
            Servico().CriarTecnoSpeedNfseRequisicoes().CancelarNotaFiscal(BancoIntegracoes.Nota);

            var cancelada = Nota();
            Assert.Equal(StatusNfse.Cancelado, cancelada.StatusNfse);
            Assert.True(cancelada.CancelamentoNfse);

            // A refusal is thrown, so the screen's local cancellation stops.
            var erro = Assert.Throws<ApiRequisicaoExcecao>(() => Servico().CriarTecnoSpeedNfseRequisicoes().CancelarNotaFiscal(BancoIntegracoes.Nota));
            Assert.Contains("não pode ser cancelada", erro.Message);
        }

        [Fact]
        public void BaixaOPdfNoArquivoDaSessaoENoDaNota()
        {
            EmitirEAutorizar();
            var pasta = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "RelatoriosPDF");
            var arquivoNota = Path.Combine(pasta, $"NFSE_{BancoIntegracoes.Nota}_{Nota().IdRetornoTecnoSpeed}.pdf");
            // Removes the invoice's own PDF so that its absence after the first download and its
            // content after the second show which call wrote it. File.Delete does nothing when the
            // file is missing.
            File.Delete(arquivoNota);

            // With false, the PDF bytes are returned and written to NFSE_{second argument}.pdf in
            // RelatoriosPDF, and the invoice's own file is not written.
            var pdf = Servico().CriarTecnoSpeedNfseRequisicoes().BaixarPdf(BancoIntegracoes.Nota, "a1b2c3d4e5", false);

            Assert.StartsWith("%PDF", Encoding.ASCII.GetString(pdf, 0, 4));
            Assert.Equal(pdf, File.ReadAllBytes(Path.Combine(pasta, "NFSE_a1b2c3d4e5.pdf")));
            Assert.False(File.Exists(arquivoNota));

            // With true, the invoice's own file is written, and its content names the customer.
            Servico().CriarTecnoSpeedNfseRequisicoes().BaixarPdf(BancoIntegracoes.Nota, "a1b2c3d4e5", true);
            Assert.Contains("Cliente Tomador Ltda", Encoding.ASCII.GetString(File.ReadAllBytes(arquivoNota)));
        }

        [Fact]
        public void CadastraOTomadorEAtualizaOJaCadastrado()
        {
            // The API looks the customer up by CNPJ. The customer's e-mail reaches it, and the
            // street name from DS_ENDERECO is stored as the address's logradouro.
            Servico().CriarTecnoSpeedTomadorRequisicoes().CadastrarTomador(BancoIntegracoes.Cliente);
            Assert.Equal("fiscal@tomador.test", (string)_api.Tomador(BancoIntegracoes.CnpjCliente)["email"]);
            Assert.Equal("das Flores", (string)_api.Tomador(BancoIntegracoes.CnpjCliente)["endereco"]["logradouro"]);

            BancoIntegracoes.Executar($"UPDATE TBL_ENTIDADES SET DS_EMAIL = 'nfse@tomador.test' WHERE CD_ENTIDADE = {BancoIntegracoes.Cliente}");
            // Registering the same customer again updates the stored record with the new e-mail.
            Servico().CriarTecnoSpeedTomadorRequisicoes().CadastrarTomador(BancoIntegracoes.Cliente);

            Assert.Equal("nfse@tomador.test", (string)_api.Tomador(BancoIntegracoes.CnpjCliente)["email"]);
        }
    }
}
