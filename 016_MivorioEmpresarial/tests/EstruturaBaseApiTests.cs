/*
 * Drives the REST client layer against a local resource server that checks a token header. It
 * covers the typed wrapper's create, read, update, delete and list calls and the exceptions raised
 * for non-200 answers and for a server that is gone. It also covers the variant that hands back an
 * error response without throwing and the variant that runs a request the caller builds. Each test
 * starts its own server and disposes it at the end.
 */
using Mivorio.Empresarial.EstruturaBaseApi.EstruturaApi;
using Mivorio.Empresarial.EstruturaBaseApi.Excecoes;
using RestSharp;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using Xunit;

namespace MivorioEmpresarial.Tests
{
    /// <summary>
    /// Resource body sent and read back; the tests address each record at clientes/{Codigo}.
    /// </summary>
    public class Cliente
    {
        public string Codigo { get; set; }
        public string Nome { get; set; }
    }

    public class EstruturaBaseApiTests
    {
        /// <summary>
        /// The token header the test server accepts, sent with every call that should succeed.
        /// </summary>
        static readonly Dictionary<string, string> Cabecalhos = new Dictionary<string, string> { { "token", "abc" } };

        [Fact]
        public void RetornoRequisicoes_grava_e_busca_pelo_id()
        {
            using (var servidor = new ServidorRecursos("abc"))
            {
                var api = new RetornoRequisicoes<Cliente>(new ExecucaoRequisicoes(servidor.BaseUrl), Cabecalhos);

                Assert.True(api.Gravar(new Cliente { Codigo = "7", Nome = "Ana" }, "clientes").Sucesso);
                // The id in the path matches the Codigo written above.
                var resposta = api.BuscarPorId("clientes/7");

                Assert.True(resposta.Sucesso);
                Assert.Equal("Ana", resposta.Dados.Nome);
            }
        }

        [Fact]
        public void RetornoRequisicoes_altera_lista_e_exclui()
        {
            using (var servidor = new ServidorRecursos("abc"))
            {
                var api = new RetornoRequisicoes<Cliente>(new ExecucaoRequisicoes(servidor.BaseUrl), Cabecalhos);
                api.Gravar(new Cliente { Codigo = "1", Nome = "Ana" }, "clientes");
                api.Gravar(new Cliente { Codigo = "2", Nome = "Bia" }, "clientes");

                // After record 2 is changed and record 1 deleted, the list holds only the changed
                // record.
                Assert.True(api.Alterar(new Cliente { Codigo = "2", Nome = "Beatriz" }, "clientes/2").Sucesso);
                Assert.True(api.Deletar("clientes/1").Sucesso);

                var todos = api.BuscarTodos("clientes").ToList();
                Assert.Equal(new[] { "Beatriz" }, todos.Select(r => r.Dados.Nome));
            }
        }

        [Fact]
        public void Resposta_diferente_de_200_lanca_ApiRequisicaoExcecao_com_o_corpo()
        {
            using (var servidor = new ServidorRecursos("abc"))
            {
                var execucao = new ExecucaoRequisicoes(servidor.BaseUrl);

                // With no headers there is no token, and the server's refusal text reaches the
                // exception message.
                var semToken = Assert.Throws<ApiRequisicaoExcecao>(() =>
                    execucao.RetornoRequisicaoPadrao(Method.GET, "clientes/1", new Dictionary<string, string>()));
                Assert.Contains("Token inválido.", semToken.Message);

                // A missing record is refused as well, with the server's text in the message.
                var inexistente = Assert.Throws<ApiRequisicaoExcecao>(() =>
                    execucao.RetornoRequisicaoPadrao(Method.GET, "clientes/9", Cabecalhos));
                Assert.Contains("Cliente 9 não encontrado.", inexistente.Message);
            }
        }

        [Fact]
        public void Api_fora_do_ar_lanca_ApiIndisponivelExcecao()
        {
            // The URL is kept but the server is disposed before the call, so nothing answers at
            // that address.
            string url;
            using (var servidor = new ServidorRecursos("abc"))
                url = servidor.BaseUrl;

            Assert.Throws<ApiIndisponivelExcecao>(() =>
                new ExecucaoRequisicoes(url).RetornoRequisicaoPadrao(Method.GET, "clientes", Cabecalhos));
        }

        [Fact]
        public void RetornoRequisicaoSemTratamento_devolve_a_resposta_de_erro_sem_lancar()
        {
            using (var servidor = new ServidorRecursos("abc"))
            {
                // DELETE on the collection path is answered 404, and the response comes back to
                // the caller instead of an exception.
                var resposta = new ExecucaoRequisicoes(servidor.BaseUrl)
                    .RetornoRequisicaoSemTratamento(Method.DELETE, "clientes", Cabecalhos);

                Assert.Equal(HttpStatusCode.NotFound, resposta.StatusCode);
            }
        }

        [Fact]
        public void RetornoRequisicaoConfigurandoRequisicao_executa_a_requisicao_montada_pelo_chamador()
        {
            using (var servidor = new ServidorRecursos("abc"))
            {
                var execucao = new ExecucaoRequisicoes(servidor.BaseUrl);
                // Creates record 3 so that the caller-built GET below has something to find.
                execucao.RetornoRequisicaoPadrao(Method.POST, "clientes", Cabecalhos, new Cliente { Codigo = "3", Nome = "Caio" });

                // The caller builds the whole request, so it adds the token header itself; the
                // call returns the body as a string.
                var corpo = execucao.RetornoRequisicaoConfigurandoRequisicao(() =>
                {
                    var requisicao = new RestRequest("clientes/{id}", Method.GET);
                    requisicao.AddUrlSegment("id", "3");
                    requisicao.AddHeader("token", "abc");
                    return requisicao;
                });

                Assert.Contains("Caio", corpo);
            }
        }
    }
}
