using System;
using System.Collections.Generic;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using RestSharp;
using Mivorio.Empresarial.ComunicaoRestSharp.Configuracao;
using Mivorio.Empresarial.ComunicaoRestSharp.Interfaces;

namespace Mivorio.Empresarial.ComunicaoRestSharp.Implementacoes
{
    /// <summary>
    /// Cliente livre para comunicação com APIs - Padrão Síncrono
    /// </summary>
    public class MivorioRestClientSync : IMivorioRestClientSync
    {
        /// <summary>
        /// Every call is routed here; switching the base URL replaces the wrapped RestClient for
        /// later requests.
        /// </summary>
        private readonly IApiRestSync _apiRest;

        /// <summary>
        /// Inicializa o cliente com o padrão URL base (método original)
        /// </summary>
        /// <param name="urlBase">URL base da API</param>
        public MivorioRestClientSync(string urlBase)
        {
            if (string.IsNullOrWhiteSpace(urlBase))
                throw new ArgumentException("URL base não pode ser nula ou vazia", nameof(urlBase));

            _apiRest = new ApiRestSync(urlBase);
        }

        /// <summary>
        /// Inicializa o cliente com configuração avançada
        /// </summary>
        /// <param name="configuracao">Configuração do cliente REST</param>
        public MivorioRestClientSync(ConfiguracaoRestClient configuracao)
        {
            if (configuracao == null)
                throw new ArgumentNullException(nameof(configuracao));

            _apiRest = new ApiRestSync(configuracao);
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
        /// Executa requisição GET de forma síncrona
        /// </summary>
        public string Get(string endpoint, Dictionary<string, object> parametros = null)
        {
            var requisicao = new RestRequest(endpoint, Method.GET);
            
            if (parametros != null)
                foreach (var parametro in parametros)
                    requisicao.AddParameter(parametro.Key, parametro.Value);
                
            var resposta = _apiRest.ExecutarRequisicao(requisicao);

            // Returns the body as a string even for HTTP errors or transport failures; no status
            // check is made.
            return resposta.Content;
        }

        /// <summary>
        /// Executa requisição GET de forma síncrona com desserialização automática
        /// </summary>
        public T Get<T>(string endpoint, Dictionary<string, object> parametros = null)
        {
            var requisicao = new RestRequest(endpoint, Method.GET);
            
            if (parametros != null)
                foreach (var parametro in parametros)
                    requisicao.AddParameter(parametro.Key, parametro.Value);
                
            return _apiRest.ExecutarRequisicao<T>(requisicao);
        }
        #endregion

        #region Requisições POST

        /// <summary>
        /// Executa requisição POST de forma síncrona
        /// </summary>
        public string Post(string endpoint, object corpoRequisicao)
        {
            var requisicao = new RestRequest(endpoint, Method.POST);
            
            // A null corpoRequisicao is serialized as the text null and still sent as the body.
            requisicao.AddParameter("application/json",
                                   JsonConvert.SerializeObject(corpoRequisicao),
                                   ParameterType.RequestBody);

            var resposta = _apiRest.ExecutarRequisicao(requisicao);
            return resposta.Content;
        }
        
        public T Post<T>(string endpoint, object corpoRequisicao)
        {
            var requisicao = new RestRequest(endpoint, Method.POST);
            
            requisicao.AddParameter("application/json",
                                   JsonConvert.SerializeObject(corpoRequisicao),
                                   ParameterType.RequestBody);

            return _apiRest.ExecutarRequisicao<T>(requisicao);
        }

        /// <summary>
        /// Executa requisição POST e atualiza URL base dinamicamente a partir da resposta
        /// </summary>
        /// <param name="endpoint">Endpoint da API</param>
        /// <param name="corpoRequisicao">Corpo da requisição</param>
        /// <param name="nomeCampoUrl">Nome do campo de primeiro nível que contém a URL na resposta (ex: "resilientUrl")</param>
        /// <returns>Resposta da requisição</returns>
        public string PostComUrlDinamica(string endpoint, object corpoRequisicao, string nomeCampoUrl)
        {
            // The raw string is kept so the URL can be read before any typed mapping drops unknown
            // fields.
            var resposta = Post(endpoint, corpoRequisicao);
            var novaUrl = ExtrairUrlDaResposta(resposta, nomeCampoUrl);
            
            if (!string.IsNullOrEmpty(novaUrl))
                AtualizarUrlBase(novaUrl);
                
            return resposta;
        }

        /// <summary>
        /// Executa requisição POST com desserialização e atualiza URL base dinamicamente a partir da resposta
        /// </summary>
        /// <typeparam name="T">Tipo para desserialização da resposta</typeparam>
        /// <param name="endpoint">Endpoint da API</param>
        /// <param name="corpoRequisicao">Corpo da requisição</param>
        /// <param name="nomeCampoUrl">Nome do campo que contém a URL na resposta</param>
        /// <returns>Resposta da requisição desserializada</returns>
        public T PostComUrlDinamica<T>(string endpoint, object corpoRequisicao, string nomeCampoUrl)
        {
            var resposta = Post<T>(endpoint, corpoRequisicao);
            // The URL is read from T re-serialized, so it is found only if T declares that field;
            // a null T serializes to "null" and the parse then fails.
            var respostaString = JsonConvert.SerializeObject(resposta);
            var novaUrl = ExtrairUrlDaResposta(respostaString, nomeCampoUrl);
            
            if (!string.IsNullOrEmpty(novaUrl))
                AtualizarUrlBase(novaUrl);
                
            return resposta;
        }
        #endregion

        #region Requisições PUT

        /// <summary>
        /// Executa requisição PUT de forma síncrona
        /// </summary>
        public string Put(string endpoint, object corpoRequisicao)
        {
            var requisicao = new RestRequest(endpoint, Method.PUT);
            requisicao.AddParameter("application/json",
                                   JsonConvert.SerializeObject(corpoRequisicao),
                                   ParameterType.RequestBody);

            var resposta = _apiRest.ExecutarRequisicao(requisicao);
            return resposta.Content;
        }

        /// <summary>
        /// Executa requisição PUT de forma síncrona com desserialização automática
        /// </summary>
        public T Put<T>(string endpoint, object corpoRequisicao)
        {
            var requisicao = new RestRequest(endpoint, Method.PUT);
            requisicao.AddParameter("application/json",
                                   JsonConvert.SerializeObject(corpoRequisicao),
                                   ParameterType.RequestBody);

            return _apiRest.ExecutarRequisicao<T>(requisicao);
        }

        #endregion

        #region Requisições DELETE

        /// <summary>
        /// Executa requisição DELETE de forma síncrona
        /// </summary>
        public string Delete(string endpoint, Dictionary<string, object> parametros = null)
        {
            var requisicao = new RestRequest(endpoint, Method.DELETE);
            if (parametros != null)
                foreach (var parametro in parametros)
                    requisicao.AddParameter(parametro.Key, parametro.Value, ParameterType.GetOrPost);

            var resposta = _apiRest.ExecutarRequisicao(requisicao);
            return resposta.Content;
        }

        #endregion

        #region Métodos Privados

        /// <summary>
        /// Extrai URL de uma resposta JSON a partir de um campo de primeiro nível
        /// </summary>
        /// <param name="respostaJson">Resposta em formato JSON</param>
        /// <param name="nomeCampoUrl">Nome do campo que contém a URL (ex: "resilientUrl")</param>
        /// <returns>URL extraída ou null se não encontrada</returns>
        private string ExtrairUrlDaResposta(string respostaJson, string nomeCampoUrl)
        {
            // Only JsonException is caught; a JSON array at top level makes JObject.Parse throw a
            // different exception type, which escapes.
            try
            {
                var jsonObject = JObject.Parse(respostaJson);
                // Indexer reads a first-level property only; "data.url" would be looked up as one
                // literal key.
                var tokenValue = jsonObject[nomeCampoUrl];
                return tokenValue?.ToString();
            }
            catch (JsonException)
            {
                // Se não conseguir parsear o JSON, retorna null
                return null;
            }
        }
        #endregion
    }
}
