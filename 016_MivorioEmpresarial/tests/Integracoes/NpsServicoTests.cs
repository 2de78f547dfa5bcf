/*
 * Checks the survey job against a local survey server. Forms are fetched for one product, and the
 * first open one is offered with a link carrying the user's e-mail. Each form put off gives way to
 * the next until none remain. UrlApi is static, so the constructor points it at this test's server
 * before every test, and Dispose stops that server.
 */
using System;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.IntegracaoNps.Api;
using Mivorio.Empresarial.Negocios.Integracoes.Nps;
using MivorioEmpresarial.Tests.BancoDados;
using NpsApi;
using Xunit;

namespace MivorioEmpresarial.Tests.Integracoes
{
    /// <summary>
    /// The main form's NPS job (frm_Principal.NpsApi): read the surveys, offer the first one with the user's
    /// link, put it off; against the stand-in of the survey service and the user's row.
    /// </summary>
    [Collection(BancoDadosColecao.Nome)]
    public class NpsServicoTests : IDisposable
    {
        private const int Produto = 5000;
        private const int Usuario = 9101;
        private readonly NpsApiServer _api = new NpsApiServer();

        public NpsServicoTests(BancoDadosFixture banco)
        {
            NpsServico.UrlApi = _api.BaseUrl;
            BancoIntegracoes.Preparar();
            // Adds the user whose e-mail goes into the form link.
            BancoIntegracoes.Executar($"INSERT INTO TBL_USUARIOS (CD_CODUSUARIO, DS_LOGIN, DS_USUARIO, DS_EMAIL) VALUES ({Usuario}, 'ana', 'Ana', 'ana@empresa.test')");
        }

        public void Dispose() => _api.Dispose();

        [Fact]
        public void OfereceAsPesquisasAbertasUmaAUmaAteSeremAdiadas()
        {
            _api.AbrirFormulario(Produto, "Satisfação 2026", DateTime.Now.AddDays(-1), DateTime.Now.AddDays(5));
            _api.AbrirFormulario(Produto, "Suporte", DateTime.Now.AddDays(-1), DateTime.Now.AddDays(5));
            // A form for another product, which BuscarFormularios(Produto) has to leave out, or a
            // third form would be offered below.
            _api.AbrirFormulario(Produto + 1, "Outro produto", DateTime.Now.AddDays(-1), DateTime.Now.AddDays(5));
            var servico = new NpsServico(RepositorioBaseEmpresarial.ObterInstancia, Usuario);

            servico.BuscarFormularios(Produto);
            var primeira = servico.BuscarNpsDisponivel();
            Assert.Equal("Satisfação 2026", primeira.Titulo);
            // The @ in the e-mail is percent-encoded as %40 in the query string.
            Assert.Equal(_api.BaseUrl + "responder/1?email=ana%40empresa.test", primeira.UrlFormulario);

            servico.AtualizarNps(primeira);
            var segunda = servico.BuscarNpsDisponivel();
            Assert.Equal("Suporte", segunda.Titulo);

            servico.AtualizarNps(segunda);
            // Both of the product's forms have been put off, and the other product's form was
            // never fetched, so nothing is left to offer.
            Assert.Null(servico.BuscarNpsDisponivel());
        }

        [Fact]
        public void ServicoForaDoArLevantaApiExcecao()
        {
            // The server is disposed as soon as its URL is taken, so the request finds nothing
            // listening.
            using (var fechado = new NpsApiServer())
                NpsServico.UrlApi = fechado.BaseUrl;

            var servico = new NpsServico(RepositorioBaseEmpresarial.ObterInstancia, Usuario);

            Assert.Throws<ApiExcecao>(() => servico.BuscarFormularios(Produto));
        }
    }
}
