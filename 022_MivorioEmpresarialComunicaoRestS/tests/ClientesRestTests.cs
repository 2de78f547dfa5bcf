/*
 * Exercises MivorioRestClientSync and MivorioRestClientAsync against an in-process RestSApiServer.
 * xUnit builds a new class instance for each test and disposes it afterwards, so every test gets a
 * fresh server. The tests cover typed CRUD on posts, query parameters, switching the base URL from
 * a POST response, bearer tokens, DELETE with a body and error statuses returned rather than
 * thrown. They also cover timeouts, which the sync client reports as TimeoutException and the
 * async client as WebException.
 */
using System;
using System.Net;
using System.Threading.Tasks;
using Mivorio.Empresarial.ComunicaoRestSharp.Exemplos;
using Mivorio.Empresarial.ComunicaoRestSharp.Implementacoes;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using RestSApi;
using Xunit;

namespace MivorioEmpresarialComunicaoRestS.Tests
{
    public class ClienteSyncTests : IDisposable
    {
        /// <summary>
        /// This initializer runs for each test's instance, giving the test its own server, which
        /// Dispose shuts down.
        /// </summary>
        readonly RestSApiServer api = new RestSApiServer();
        public void Dispose() => api.Dispose();

        [Fact]
        public void PostGetPutDelete_TipadosPassamPelaApi()
        {
            var cliente = new MivorioRestClientSync(api.BaseUrl);

            var criado = cliente.Post<Post>("posts", new Post { Title = "t1", Body = "b1", UserId = 7 });
            // The server assigns a positive id; the following calls build their paths from it.
            Assert.True(criado.Id > 0);

            var lido = cliente.Get<Post>($"posts/{criado.Id}");
            Assert.Equal("t1", lido.Title);
            Assert.Equal(7, lido.UserId);

            var alterado = cliente.Put<Post>($"posts/{criado.Id}", new Post { Title = "t2", Body = "b2", UserId = 7 });
            Assert.Equal("t2", alterado.Title);
            Assert.Equal(criado.Id, alterado.Id);

            // The dictionary passes userId=7. Assert.Single holds because this fresh server has
            // only the one post created above.
            var lista = cliente.Get<Post[]>("posts", new System.Collections.Generic.Dictionary<string, object> { ["userId"] = 7 });
            Assert.Single(lista);

            cliente.Delete($"posts/{criado.Id}");
            // The untyped Get returns the raw body instead of throwing, and after the delete that
            // body carries the server's not-found text.
            Assert.Contains("não encontrado", cliente.Get($"posts/{criado.Id}"));
        }

        [Fact]
        public void PostComUrlDinamica_PassaAsRequisicoesSeguintesParaANovaBase()
        {
            var cliente = new MivorioRestClientSync(api.BaseUrl);

            // The response field named by the third argument supplies the new base, which ends in
            // regioes/sul/ and is kept for later calls.
            cliente.PostComUrlDinamica("sessao", new { regiao = "sul" }, "resilientUrl");
            Assert.Equal(api.BaseUrl + "regioes/sul/", cliente.ObterUrlBaseAtual());

            var criado = cliente.Post<Post>("posts", new Post { Title = "regional" });
            // A separate client on the regional base reads the post back. This shows the POST made
            // after the switch went to regioes/sul/ and not to the original base.
            Assert.Equal("regional", new MivorioRestClientSync(api.BaseUrl + "regioes/sul/").Get<Post>($"posts/{criado.Id}").Title);
        }

        [Fact]
        public void Timeout_DaTimeoutException()
        {
            // The client times out at 300 ms, and the endpoint waits the requested ms. A 3000 ms
            // wait must throw TimeoutException, while 100 ms fits and echoes atrasoMs = 100,
            // showing the client still works after a timeout.
            var config = MivorioRestClientSync.CriarConfiguracao(api.BaseUrl).DefinirTimeout(TimeSpan.FromMilliseconds(300));
            var cliente = new MivorioRestClientSync(config);

            Assert.Throws<TimeoutException>(() => cliente.Get<JObject>("lento", new System.Collections.Generic.Dictionary<string, object> { ["ms"] = 3000 }));
            Assert.Equal(100, (int)cliente.Get<JObject>("lento", new System.Collections.Generic.Dictionary<string, object> { ["ms"] = 100 })["atrasoMs"]);
        }
    }

    public class ClienteAsyncTests : IDisposable
    {
        readonly RestSApiServer api = new RestSApiServer();
        public void Dispose() => api.Dispose();

        [Fact]
        public async Task PostGetPutDelete_TipadosPassamPelaApi()
        {
            // The second PostAsync argument is null in every call in this class; the body is the
            // third argument.
            var cliente = new MivorioRestClientAsync(MivorioRestClientAsync.CriarConfiguracao(api.BaseUrl).DefinirAutenticacaoBearer("tk-1"));

            var criado = await cliente.PostAsync<Post>("posts", null, new Post { Title = "a1", UserId = 3 });
            Assert.True(criado.Id > 0);

            var alterado = await cliente.PutAsync<Post>($"posts/{criado.Id}", new Post { Title = "a2", UserId = 3 });
            Assert.Equal("a2", alterado.Title);
            Assert.Equal("a2", (await cliente.GetAsync<Post>($"posts/{criado.Id}")).Title);

            var removido = await cliente.DeleteAsync<JObject>($"posts/{criado.Id}");
            // DeleteAsync<JObject> parses the server's reply, which reports the deleted id under
            // removido.
            Assert.Equal(criado.Id, (int)removido["removido"]);
        }

        /// <summary>
        /// These property names differ from Post's, so only the JsonProperty names match the
        /// server's title and userId.
        /// </summary>
        class PostComNomes
        {
            [JsonProperty("title")] public string Titulo { get; set; }
            [JsonProperty("userId")] public int Autor { get; set; }
        }

        [Fact]
        public async Task PutTipado_MandaCorpoComoOsOutrosMetodos()
        {
            var cliente = new MivorioRestClientAsync(api.BaseUrl);
            var criado = await cliente.PostAsync<Post>("posts", null, new PostComNomes { Titulo = "p1", Autor = 5 });

            var alterado = await cliente.PutAsync<Post>($"posts/{criado.Id}", new PostComNomes { Titulo = "p2", Autor = 5 });

            // Getting back both title p2 and userId 5 shows PutAsync serializes its body through
            // the same JsonProperty names as PostAsync.
            Assert.Equal("p2", alterado.Title);
            Assert.Equal(5, alterado.UserId);
        }

        [Fact]
        public async Task StatusDeErro_ChegaNaResposta()
        {
            var cliente = new MivorioRestClientAsync(api.BaseUrl);

            var resposta = await cliente.GetAsync("posts/42");

            // GetAsync without a type hands back the response itself, so a 404 is read through
            // StatusCode and Content instead of raising an exception.
            Assert.Equal(HttpStatusCode.NotFound, resposta.StatusCode);
            Assert.Equal("post 42 não encontrado", (string)JObject.Parse(resposta.Content)["erro"]);
        }

        [Fact]
        public async Task DeleteComCorpo_LevaCorpoEToken()
        {
            var comToken = new MivorioRestClientAsync(MivorioRestClientAsync.CriarConfiguracao(api.BaseUrl).DefinirAutenticacaoBearer("dono"));
            var criado = await comToken.PostAsync<Post>("posts", null, new Post { Title = "x" });

            var outro = new MivorioRestClientAsync(MivorioRestClientAsync.CriarConfiguracao(api.BaseUrl).DefinirAutenticacaoBearer("outro"));
            // Only the token that created the post may delete it; the token outro gets 403
            // Forbidden.
            Assert.Equal(HttpStatusCode.Forbidden, (await outro.DeleteHttpClientAsync($"posts/{criado.Id}", new { motivo = "m" })).StatusCode);

            var resposta = await comToken.DeleteHttpClientAsync($"posts/{criado.Id}", new { motivo = "duplicado" });
            Assert.Equal(HttpStatusCode.OK, resposta.StatusCode);
            // The owner's delete returns 200 and echoes motivo, which shows the body was sent with
            // the DELETE request.
            Assert.Equal("duplicado", (string)JObject.Parse(await resposta.Content.ReadAsStringAsync())["motivo"]);
        }

        [Fact]
        public async Task PostComUrlDinamica_DevolveNovaBaseEPassaParaEla()
        {
            var cliente = new MivorioRestClientAsync(api.BaseUrl);

            // PostComUrlDinamicaAsync returns the parsed body and the new base together as a
            // tuple; links.api locates that base in the response.
            var (resultado, novaUrlBase) = await cliente.PostComUrlDinamicaAsync<JObject>("sessao", new { regiao = "norte" }, "links.api");

            Assert.Equal("norte", (string)resultado["regiao"]);
            Assert.Equal(api.BaseUrl + "regioes/norte/", novaUrlBase);
            Assert.Equal(novaUrlBase, cliente.ObterUrlBaseAtual());
            var criado = await cliente.PostAsync<Post>("posts", null, new Post { Title = "n" });
            Assert.Equal("n", (await new MivorioRestClientAsync(novaUrlBase).GetAsync<Post>($"posts/{criado.Id}")).Title);
        }

        [Fact]
        public async Task Timeout_FalhaATarefa()
        {
            var cliente = new MivorioRestClientAsync(MivorioRestClientAsync.CriarConfiguracao(api.BaseUrl).DefinirTimeout(TimeSpan.FromMilliseconds(300)));

            // The async client reports the same 300 ms overrun as a WebException with Status
            // Timeout. ThrowsAsync requires exactly that type.
            var erro = await Assert.ThrowsAsync<WebException>(() => cliente.GetAsync("lento", new System.Collections.Generic.Dictionary<string, object> { ["ms"] = 3000 }));
            Assert.Equal(WebExceptionStatus.Timeout, erro.Status);
        }
    }
}
