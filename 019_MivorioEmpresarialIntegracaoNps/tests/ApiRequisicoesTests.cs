/*
 * Runs ApiRequisicoes against an in-process NpsApiServer. Each test opens forms on the server and
 * builds the client from the server's BaseUrl. It then checks either the returned envelope
 * (Sucesso, Data, Mensagens) or the ApiExcecao the client throws.
 */
using Mivorio.Empresarial.IntegracaoNps.Api;
using Mivorio.Empresarial.IntegracaoNps.Entidades;
using NpsApi;
using System;
using System.Linq;
using Xunit;

namespace Mivorio.Empresarial.IntegracaoNps.Tests
{
    public class ApiRequisicoesTests
    {
        [Fact]
        public void BuscarFormularioDisponiveis_traz_os_formularios_abertos_do_produto()
        {
            using (var servidor = new NpsApiServer())
            {
                // Dates are relative to today, so the open/closed split holds whenever the test
                // runs. This form started yesterday and ends in ten days.
                var inicio = DateTime.Today.AddDays(-1);
                string token = servidor.AbrirFormulario(5000, "Satisfação 2026", inicio, DateTime.Today.AddDays(10));
                // This form closed two days ago and the next one belongs to product 7000. Both
                // must be filtered out, which Assert.Single checks.
                servidor.AbrirFormulario(5000, "Encerrado", DateTime.Today.AddDays(-30), DateTime.Today.AddDays(-2));
                servidor.AbrirFormulario(7000, "Outro produto", inicio, DateTime.Today.AddDays(10));

                var retorno = new ApiRequisicoes(servidor.BaseUrl).BuscarFormularioDisponiveis(5000, "12");

                Assert.True(retorno.Sucesso);
                var formulario = Assert.Single(retorno.Data);
                Assert.Equal("Satisfação 2026", formulario.Titulo);
                Assert.Equal(token, formulario.TokenInicial);
            }
        }

        [Fact]
        public void BuscarUrlFormulario_traz_o_link_do_formulario_para_o_email()
        {
            using (var servidor = new NpsApiServer())
            {
                string token = servidor.AbrirFormulario(5000, "Satisfação", DateTime.Today, DateTime.Today.AddDays(5));

                var retorno = new ApiRequisicoes(servidor.BaseUrl)
                    .BuscarUrlFormulario(new FormularioEnvio { Email = "ana@empresa.com.br", TokenInicial = token });

                Assert.True(retorno.Sucesso);
                // The '@' arrives as %40, so the e-mail is URL-escaped in the query string;
                // StartsWith leaves room for any further parameters.
                Assert.StartsWith(servidor.BaseUrl + "responder/1?email=ana%40empresa.com.br", retorno.Data);
            }
        }

        [Fact]
        public void Erros_da_api()
        {
            using (var servidor = new NpsApiServer())
            {
                var api = new ApiRequisicoes(servidor.BaseUrl);
                string token = servidor.AbrirFormulario(5000, "Satisfação", DateTime.Today, DateTime.Today.AddDays(5));

                // 404 is taken as the service being unreachable.
                var ex = Assert.Throws<ApiExcecao>(() => api.BuscarUrlFormulario(new FormularioEnvio { Email = "ana@empresa.com.br", TokenInicial = "x" }));
                Assert.Equal("Não foi possível realizar a conexão com a api Nps", ex.Message);

                // Any other error status hands its envelope back to the caller.
                var invalido = api.BuscarUrlFormulario(new FormularioEnvio { Email = "", TokenInicial = token });
                Assert.False(invalido.Sucesso);
                // An empty e-mail with a valid token yields a failed envelope carrying exactly the
                // server's one validation message.
                Assert.Equal(new[] { "E-mail inválido." }, invalido.Mensagens);
            }
        }

        [Fact]
        public void Api_fora_do_ar_lanca_ApiExcecao()
        {
            string url;
            // The server is disposed before the call, so BaseUrl is no longer served. The
            // connection failure must surface as ApiExcecao, with the same message as the 404
            // case.
            using (var servidor = new NpsApiServer())
                url = servidor.BaseUrl;

            var ex = Assert.Throws<ApiExcecao>(() => new ApiRequisicoes(url).BuscarFormularioDisponiveis(5000, "12"));
            Assert.Equal("Não foi possível realizar a conexão com a api Nps", ex.Message);
        }
    }
}
