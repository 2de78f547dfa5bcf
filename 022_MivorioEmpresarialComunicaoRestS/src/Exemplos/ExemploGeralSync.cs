/*
 * Runs a fixed set of usage examples for the synchronous REST client, each building its own client
 * either from a base URL alone or from a configuration built by chained calls. The examples then
 * send GET, POST, PUT and DELETE requests and read typed results into model classes. RunAll is the
 * only public entry point and calls the private examples in sequence. No client or state is shared
 * between them.
 */
using System;
using Mivorio.Empresarial.ComunicaoRestSharp.Configuracao;
using Mivorio.Empresarial.ComunicaoRestSharp.Implementacoes;
using RestSharp;

namespace Mivorio.Empresarial.ComunicaoRestSharp.Exemplos
{
    /// <summary>
    /// Classe de exemplo demonstrando o uso das diferentes opções de configuração do cliente REST
    /// </summary>
    public class ExemploGeralSync
    {
        /// <summary>
        /// Demonstra a criação de um cliente REST com configurações básicas
        /// </summary>
        private static void ExemploConfiguracaoBasica()
        {
            // The simplest path: only a base URL, and each call passes a path relative to it.
            var cliente = new MivorioRestClientSync("https://jsonplaceholder.typicode.com");

            // The generic argument picks the type the response body is read into.
            var post = cliente.Get<Post>("/posts/1");
            
            var novoPost = new Post
            {
                Title = "Novo Post Básico",
                Body = "Conteúdo simples",
                UserId = 1
            };
            
            // The object passed here is sent as the request body, and the reply is read back as a
            // Post.
            var postCriado = cliente.Post<Post>("/posts", novoPost);
        }

        /// <summary>
        /// Demonstra configuração avançada com autenticação Bearer e timeout
        /// </summary>
        private static void ExemploConfiguracaoAvancada()
        {
            // The chained setters each return the configuration, so the whole setup is one
            // expression that is then passed to the client constructor.
            var configuracao = MivorioRestClientSync.CriarConfiguracao("https://jsonplaceholder.typicode.com")
                .DefinirAutenticacaoBearer("eyJhbGciOiJIUzI1NiIsInR5cCI6IkpXVCJ9.exemplo")
                .DefinirTimeout(TimeSpan.FromSeconds(30));

            var cliente = new MivorioRestClientSync(configuracao);

            // A collection endpoint is read into an array type rather than a single Post.
            var posts = cliente.Get<Post[]>("/posts");
        }

        /// <summary>
        /// Demonstra configuração com headers personalizados
        /// </summary>
        private static void ExemploHeadersPersonalizados()
        {
            var configuracao = MivorioRestClientSync.CriarConfiguracao("https://jsonplaceholder.typicode.com")
                .AdicionarHeader("X-API-Key", "minha-chave-secreta")
                .AdicionarHeader("X-Client-Version", "1.0.0")
                .DefinirUserAgent("MeuApp/1.0");

            var cliente = new MivorioRestClientSync(configuracao);

            var usuario = cliente.Get<Usuario>("/users/1");
        }

        /// <summary>
        /// Demonstra configuração completa com todas as opções disponíveis
        /// </summary>
        private static void ExemploConfiguracaoCompleta()
        {
            var certificado = new System.Security.Cryptography.X509Certificates.X509Certificate2();
            
            // The Guid in the X-Request-ID header is computed once, while the chain is built, not
            // once per request.
            var configuracaoCompleta = MivorioRestClientSync.CriarConfiguracao("https://jsonplaceholder.typicode.com")
                .AdicionarCertificadoDigital(certificado)
                .DefinirAutenticacaoBearer("token-jwt-completo")
                .DefinirTimeout(TimeSpan.FromSeconds(45))
                .AdicionarHeader("X-API-Version", "v2")
                .AdicionarHeader("X-Request-ID", Guid.NewGuid().ToString())
                .DefinirUserAgent("MivorioApp/2.0")
                .DefinirContentType("application/json")
                .IgnorarCertificadosSsl(false);

            var cliente = new MivorioRestClientSync(configuracaoCompleta);

            var novoPost = new Post
            {
                Title = "Post com Configuração Completa",
                Body = "Este post foi criado com todas as configurações disponíveis",
                UserId = 1
            };

            var resultado = cliente.Post<Post>("/posts", novoPost);

            // The Id comes from the POST result, so the PUT and the DELETE below target the
            // resource the server reported creating.
            var postAtualizado = new Post
            {
                Id = resultado.Id,
                Title = "Post Atualizado",
                Body = "Conteúdo atualizado com PUT",
                UserId = 1
            };

            cliente.Put<Post>($"/posts/{postAtualizado.Id}", postAtualizado);
            cliente.Delete($"/posts/{postAtualizado.Id}");
        }

        /// <summary>
        /// Demonstra o uso da configuração com URLs dinâmicas
        /// </summary>
        private static void ExemploUrlsDinamicas()
        {
            var cliente = new MivorioRestClientSync("https://jsonplaceholder.typicode.com");
            
            var objetoInicial = new
            {
                teste = "iniciar"
            };

            var urlRetornada = "https://api-dinamica.exemplo.com";
            // The check shows the pattern of keeping the current base URL when no URL came back;
            // with this literal the branch always runs.
            if (!string.IsNullOrEmpty(urlRetornada))
            {
                cliente.AtualizarUrlBase(urlRetornada);
            }

            // A second update replaces the first, so the GET below uses this base URL.
            cliente.AtualizarUrlBase("https://dados.exemplo.com");

            var post = cliente.Get<Post>("/posts/1");
        }

        /// <summary>
        /// The examples run in this order, and any exception thrown by one stops the ones after it.
        /// </summary>
        public static void RunAll()
        {
            ExemploConfiguracaoBasica();
            ExemploConfiguracaoAvancada();
            ExemploHeadersPersonalizados();
            ExemploConfiguracaoCompleta();
            ExemploUrlsDinamicas();
        }
    }
}
