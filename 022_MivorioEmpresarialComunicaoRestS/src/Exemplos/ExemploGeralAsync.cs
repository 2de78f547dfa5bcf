using System;
using System.Security.Cryptography.X509Certificates;
using System.Threading.Tasks;
using Mivorio.Empresarial.ComunicaoRestSharp.Implementacoes;

namespace Mivorio.Empresarial.ComunicaoRestSharp.Exemplos
{
    /// <summary>
    /// Exemplo geral demonstrando todas as funcionalidades do cliente REST Async
    /// </summary>
    public class ExemploGeralAsync
    {
        // ========== EXEMPLOS DE TODAS AS OPERAÇÕES ==========
        
        /// <summary>
        /// Executa todos os exemplos de operações
        /// </summary>
        public static async Task RunAllAsync()
        {
            // Run in order against a public test API; each example awaits real network calls, so
            // an offline run fails at the first one.
            await ExemploConfiguracaoBasicaAsync();
            await ExemploConfiguracaoAvancadaAsync();
            await ExemploHeadersPersonalizadosAsync();
            await ExemploConfiguracaoCompletaAsync();
            
            await ExemploUrlsDinamicasAsync();
        }        
        
        private static async Task ExemploConfiguracaoAvancadaAsync()
        {
            // === CONFIGURAÇÃO AVANÇADA ASSÍNCRONA ===
            
            var config = MivorioRestClientAsync.CriarConfiguracao("https://jsonplaceholder.typicode.com")
                .DefinirAutenticacaoBearer("eyJhbGciOiJIUzI1NiIsInR5cCI6IkpXVCJ9.exemplo")
                .DefinirTimeout(TimeSpan.FromSeconds(30));
            
            // Bearer token and a 30 second timeout reach every request because the configuration
            // constructor is used.
            var client = new MivorioRestClientAsync(config);
            
            
            // GET com desserialização automática
            var posts = await client.GetAsync<Post[]>("/posts");
            
                       
            
        }
        
        private static async Task ExemploConfiguracaoBasicaAsync()
        {
            // === CONFIGURAÇÃO BÁSICA (Método Original) ===
            
            var client = new MivorioRestClientAsync("https://jsonplaceholder.typicode.com");
            
                      
            
            // GET
            var posts = await client.GetAsync<Post>("/posts/1");
            
            // POST
            var novoPost = new Post { Title = "Novo Post Básico", Body = "Conteúdo simples", UserId = 1 };
            // Null for parameters with a body object, so the body goes as JSON and nothing is sent
            // as form fields.
            var resultado = await client.PostAsync<Post>("/posts", null, novoPost);
            
        }
        
        private static async Task ExemploConfiguracaoCompletaAsync()
        {
            // === EXEMPLO COMPLETO COM TODAS AS OPÇÕES DE CONFIGURAÇÃO ASSÍNCRONAS ===
            
            var config = MivorioRestClientAsync.CriarConfiguracao("https://jsonplaceholder.typicode.com")
                // Autenticação com certificado digital
                .AdicionarCertificadoDigital(new X509Certificate2()) // Certificado vazio para exemplo
                
                // Autenticação JWT Bearer
                .DefinirAutenticacaoBearer("token-jwt-completo")
                
                // Configurações básicas
                .DefinirTimeout(TimeSpan.FromSeconds(45))
                
                // Headers personalizados múltiplos
                .AdicionarHeader("X-API-Version", "v2")
                .AdicionarHeader("X-Request-ID", Guid.NewGuid().ToString())
                
                // Configurações de compatibilidade
                .DefinirUserAgent("MivorioApp/2.0")
                .DefinirContentType("application/json")
                
                // Segurança (não recomendado para produção)
                .IgnorarCertificadosSsl(false);
            
            var client = new MivorioRestClientAsync(config);
            
            // Exemplo com todas as operações usando async/await
            var novoPost = new Post { Title = "Post com Configuração Completa", Body = "Este post foi criado com todas as configurações disponíveis", UserId = 1 };
            // The id from the returned post drives the following PUT and DELETE, so the order of
            // these three calls matters.
            var postCriado = await client.PostAsync<Post>("/posts", null, novoPost);
            
            var postAtualizado = new Post { Id = postCriado.Id, Title = "Post Atualizado", Body = "Conteúdo atualizado com PUT", UserId = 1 };
            // Uses the typed PUT, so this body is serialized by RestSharp rather than Json.NET.
            await client.PutAsync<Post>($"/posts/{postCriado.Id}", postAtualizado);
            
            await client.DeleteAsync($"/posts/{postCriado.Id}");
        }
        
        // ========== EXEMPLOS SIMPLES USANDO CLASSES MIVORIO ==========
        
        private static async Task ExemploHeadersPersonalizadosAsync()
        {
            // === HEADERS PERSONALIZADOS ===
            
            var config = MivorioRestClientAsync.CriarConfiguracao("https://jsonplaceholder.typicode.com")
                .AdicionarHeader("X-API-Key", "minha-chave-secreta")
                .AdicionarHeader("X-Client-Version", "1.0.0")
                .DefinirUserAgent("MeuApp/1.0");
            
            var client = new MivorioRestClientAsync(config);
            
            
            // GET com desserialização automática
            var usuario = await client.GetAsync<Usuario>("/users/1");
            
        }
        
        private static async Task ExemploUrlsDinamicasAsync()
        {
            // === GERENCIAMENTO DE URLS DINÂMICAS ===
            var client = new MivorioRestClientAsync("https://jsonplaceholder.typicode.com");
                        
            
            // Not sent anywhere; the URL below is set directly instead of extracted from a reply.
            var dadosIniciais = new { teste = "iniciar" };

            // Exemplo 4: Extração de URL de resposta e atualização com usando async
            string urlDinamica = "https://api-dinamica.exemplo.com"; // URL que viria da resposta
            if (!string.IsNullOrEmpty(urlDinamica))
            {
                // Each update here replaces the client's base URL; the last call wins for any
                // following request.
                client.AtualizarUrlBase(urlDinamica);
            }
            
            // Exemplo 5: Corrigindo uma URL inválida para válida usando async
            client.AtualizarUrlBase("https://dados.exemplo.com"); // URL mais plausível
            
            // Keeps the method awaitable though nothing in it awaits a network call.
            await Task.CompletedTask; // Para manter estrutura async
        }
    }

    // Classes auxiliares para os exemplos
    public class Post
    {
        public int Id { get; set; }
        public string Title { get; set; }
        public string Body { get; set; }
        public int UserId { get; set; }
    }

    /// <summary>
    /// Has no properties, so deserializing into it keeps nothing from the reply.
    /// </summary>
    public class Usuario
    {
    }
}
