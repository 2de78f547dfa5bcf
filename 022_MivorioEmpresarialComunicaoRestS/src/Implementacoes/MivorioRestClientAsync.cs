using System;
using System.Collections.Generic;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Text;
using System.Threading;
using System.Threading.Tasks;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using RestSharp;
using Mivorio.Empresarial.ComunicaoRestSharp.Configuracao;
using Mivorio.Empresarial.ComunicaoRestSharp.Interfaces;

namespace Mivorio.Empresarial.ComunicaoRestSharp.Implementacoes
{
    /// <summary>
    /// Cliente livre para comunicação com APIs - Padrão Assíncrono (async/await)
    /// </summary>
    public class MivorioRestClientAsync : IMivorioRestClientAsync
    {
        /// <summary>
        /// All calls go through this wrapper; replacing the base URL there affects every later
        /// request from this client.
        /// </summary>
        private readonly IApiRestAsync _apiRest;

        /// <summary>
        /// Inicializa o cliente com a URL base (método original)
        /// </summary>
        /// <param name="urlBase">URL base da API</param>
        public MivorioRestClientAsync(string urlBase)
        {
            if (string.IsNullOrWhiteSpace(urlBase))
                throw new ArgumentException("URL base não pode ser nula ou vazia", nameof(urlBase));

            _apiRest = new ApiRestAsync(urlBase);
        }

        /// <summary>
        /// Inicializa o cliente com configuração avançada
        /// </summary>
        /// <param name="configuracao">Configuração do cliente REST</param>
        public MivorioRestClientAsync(ConfiguracaoRestClient configuracao)
        {
            if (configuracao == null)                
                throw new ArgumentNullException(nameof(configuracao));
            
            _apiRest = new ApiRestAsync(configuracao);
        }

        /// <summary>
        /// Cria um builder de configuração para configurações complexas
        /// </summary>
        /// <param name="urlBase">URL base da API</param>
        /// <returns>Builder de configuração</returns>
        public static ConfiguracaoRestClient CriarConfiguracao(string urlBase)
        {
            return new ConfiguracaoRestClient(urlBase);
        }

        /// <summary>
        /// Atualiza a URL base da API dinamicamente
        /// </summary>
        /// <param name="novaUrlBase">Nova URL base</param>
        public void AtualizarUrlBase(string novaUrlBase)
        {
            _apiRest.AtualizarUrlBase(novaUrlBase);
        }

        /// <summary>
        /// Obtém a URL base atual
        /// </summary>
        /// <returns>URL base atual</returns>
        public string ObterUrlBaseAtual()
        {
            return _apiRest.ObterUrlBaseAtual();
        }

        #region Requisições GET

        /// <summary>
        /// Executa requisição GET de forma assíncrona
        /// </summary>
        public async Task<IRestResponse> GetAsync(string resource, Dictionary<string, object> parametros = null, CancellationToken cancellationToken = default)
        {
            var requisicao = new RestRequest(resource, Method.GET);
            
            if (parametros != null)
                foreach (var parametro in parametros)
                    requisicao.AddParameter(parametro.Key, parametro.Value);

            return await _apiRest.ExecutarRequisicaoAsync(requisicao, cancellationToken);
        }

        /// <summary>
        /// Executa requisição GET de forma assíncrona com desserialização automática
        /// </summary>
        public async Task<T> GetAsync<T>(string resource, Dictionary<string, object> parametros = null, CancellationToken cancellationToken = default)
        {
            var requisicao = new RestRequest(resource, Method.GET);
            
            if (parametros != null)
                foreach (var parametro in parametros)
                    requisicao.AddParameter(parametro.Key, parametro.Value);

            return await _apiRest.ExecutarRequisicaoAsync<T>(requisicao, cancellationToken);
        }

        #endregion

        #region Requisições POST

        /// <summary>
        /// Executa requisição POST de forma assíncrona
        /// </summary>
        public async Task<IRestResponse> PostAsync(string resource, Dictionary<string, string> parameters = null, object body = null, CancellationToken cancellationToken = default)
        {
            var requisicao = new RestRequest(resource, Method.POST);
            
            // Without a body these become form parameters; with a body present they are sent as
            // query string values instead.
            if (parameters?.Count > 0)
                foreach (var parameter in parameters)
                    requisicao.AddParameter(parameter.Key, parameter.Value);

            // Body is serialized with Json.NET here so the wire format matches what
            // ExecutarRequisicaoAsync<T> deserializes.
            if (body != null)
                requisicao.AddParameter("application/json", JsonConvert.SerializeObject(body), ParameterType.RequestBody);

            return await _apiRest.ExecutarRequisicaoAsync(requisicao, cancellationToken);
        }

        /// <summary>
        /// Executa requisição POST de forma assíncrona com desserialização automática
        /// </summary>
        public async Task<T> PostAsync<T>(string resource, Dictionary<string, string> parameters = null, object body = null, CancellationToken cancellationToken = default)
        {
            var requisicao = new RestRequest(resource, Method.POST);
            
            if (parameters?.Count > 0)
                foreach (var parameter in parameters)
                    requisicao.AddParameter(parameter.Key, parameter.Value);

            if (body != null)
                requisicao.AddParameter("application/json", JsonConvert.SerializeObject(body), ParameterType.RequestBody);

            return await _apiRest.ExecutarRequisicaoAsync<T>(requisicao, cancellationToken);
        }

        /// <summary>
        /// Executa requisição POST e atualiza URL base dinamicamente a partir da resposta
        /// </summary>
        /// <param name="resource">Recurso da API</param>
        /// <param name="body">Corpo da requisição</param>
        /// <param name="campoUrlResposta">Nome do campo que contém a URL na resposta</param>
        /// <returns>Tupla com resposta e URL extraída</returns>
        public async Task<(IRestResponse resposta, string novaUrlBase)> PostComUrlDinamicaAsync(string resource, object body, string campoUrlResposta, CancellationToken cancellationToken = default)
        {
            // Reuses the untyped POST so the raw content stays available for both URL extraction
            // and return.
            var resultado = await PostAsync(resource, null, body, cancellationToken);
            var url = ExtrairUrlDaResposta(resultado, campoUrlResposta);
            
            // The base URL is only switched when the field exists and is non-empty, so a reply
            // lacking it keeps the current address.
            if (!string.IsNullOrEmpty(url))
                AtualizarUrlBase(url);
                
            return (resultado, url);
        }

        /// <summary>
        /// Executa requisição POST com desserialização e atualiza URL base dinamicamente
        /// </summary>
        /// <typeparam name="T">Tipo para desserialização da resposta</typeparam>
        /// <param name="resource">Recurso da API</param>
        /// <param name="body">Corpo da requisição</param>
        /// <param name="campoUrlResposta">Nome do campo que contém a URL na resposta</param>
        /// <returns>Tupla com resposta desserializada e URL extraída</returns>
        public async Task<(T resultado, string novaUrlBase)> PostComUrlDinamicaAsync<T>(string resource, object body, string campoUrlResposta, CancellationToken cancellationToken = default)
        {
            var respostaRaw = await PostAsync(resource, null, body, cancellationToken);
            // Deserialized locally instead of via PostAsync<T> so one request serves both the
            // typed result and the URL lookup.
            var resultado = string.IsNullOrEmpty(respostaRaw.Content) ? default(T) : JsonConvert.DeserializeObject<T>(respostaRaw.Content);
            var url = ExtrairUrlDaResposta(respostaRaw, campoUrlResposta);
            
            if (!string.IsNullOrEmpty(url))
                AtualizarUrlBase(url);
                
            return (resultado, url);
        }

        #endregion

        #region Requisições PUT

        /// <summary>
        /// Executa requisição PUT de forma assíncrona
        /// </summary>
        public async Task<IRestResponse> PutAsync(string resource, object body = null, CancellationToken cancellationToken = default)
        {
            var requisicao = new RestRequest(resource, Method.PUT);
            
            if (body != null)
                requisicao.AddParameter("application/json", JsonConvert.SerializeObject(body), ParameterType.RequestBody);

            return await _apiRest.ExecutarRequisicaoAsync(requisicao, cancellationToken);
        }

        /// <summary>
        /// Executa requisição PUT de forma assíncrona com desserialização automática
        /// </summary>
        public async Task<T> PutAsync<T>(string resource, object body = null, CancellationToken cancellationToken = default)
        {
            var requisicao = new RestRequest(resource, Method.PUT);
            
            if (body != null)
                requisicao.AddParameter("application/json", JsonConvert.SerializeObject(body), ParameterType.RequestBody);

            return await _apiRest.ExecutarRequisicaoAsync<T>(requisicao, cancellationToken);
        }

        #endregion

        #region Requisições DELETE

        /// <summary>
        /// Executa requisição DELETE de forma assíncrona
        /// </summary>
        public async Task<IRestResponse> DeleteAsync(string resource, CancellationToken cancellationToken = default)
        {
            var requisicao = new RestRequest(resource, Method.DELETE);
            return await _apiRest.ExecutarRequisicaoAsync(requisicao, cancellationToken);
        }

        /// <summary>
        /// Executa requisição DELETE de forma assíncrona com desserialização automática
        /// </summary>
        public async Task<T> DeleteAsync<T>(string resource, CancellationToken cancellationToken = default)
        {
            var requisicao = new RestRequest(resource, Method.DELETE);
            return await _apiRest.ExecutarRequisicaoAsync<T>(requisicao, cancellationToken);
        }

        /// <summary>
        /// Goes through HttpClient because the DELETE carries a JSON body; only the Bearer token is
        /// copied, so certificates, custom headers and timeout from the configuration do not apply.
        /// </summary>
        public async Task<HttpResponseMessage> DeleteHttpClientAsync<T>(string resource, T body = default, CancellationToken cancellationToken = default)
            where T : class
        {           
            var request = new HttpRequestMessage(HttpMethod.Delete, resource);

            using (var httpClient = new HttpClient())
            {
                // new Uri throws when the client has no base URL, since ObterUrlBaseAtual then
                // returns an empty string.
                httpClient.BaseAddress = new Uri(_apiRest.ObterUrlBaseAtual());

                if (!string.IsNullOrWhiteSpace(_apiRest.ObterBearerToken())) 
                    httpClient.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", _apiRest.ObterBearerToken());

                if (body != null)
                    request.Content = new StringContent(JsonConvert.SerializeObject(body), Encoding.UTF8, "application/json");

                return await httpClient.SendAsync(request, cancellationToken);
            }         
        }

        #endregion

        #region URLs Dinâmicas - Gerenciamento Avançado

        /// <summary>
        /// Extrai URL de uma resposta JSON usando um caminho específico
        /// </summary>
        /// <param name="resposta">Resposta da API</param>
        /// <param name="campoUrl">Campo que contém a URL (ex: "data.url", "links.api", "resilientUrl")</param>
        /// <returns>URL extraída ou null se não encontrada</returns>
        public string ExtrairUrlDaResposta(IRestResponse resposta, string campoUrl)
        {
            if (resposta?.Content == null)
                return null;
            
            // Any failure, including non-JSON content, a top-level array or a bad path, yields
            // null rather than an exception.
            try
            {
                var jsonObject = JObject.Parse(resposta.Content);
                var urlToken = jsonObject.SelectToken(campoUrl);
                return urlToken?.ToString();
            }
            catch
            {
                return null;
            }
        }
        #endregion
    }
}
