using System.Collections.Generic;
using System.Net.Http;
using System.Threading;
using System.Threading.Tasks;
using RestSharp;

namespace Mivorio.Empresarial.ComunicaoRestSharp.Interfaces
{
    /// <summary>
    /// Interface que define os métodos para comunicação REST assíncrona com APIs
    /// </summary>
    public interface IMivorioRestClientAsync
    {
        /// <summary>
        /// Atualiza a URL base do cliente REST
        /// </summary>
        /// <param name="novaUrlBase">Nova URL base para as requisições</param>
        void AtualizarUrlBase(string novaUrlBase);

        /// <summary>
        /// Obtém a URL base atual do cliente
        /// </summary>
        /// <returns>URL base atual</returns>
        string ObterUrlBaseAtual();

        /// <summary>
        /// Faz uma requisição GET assíncrona para o endpoint especificado
        /// </summary>
        /// <param name="resource">Caminho do endpoint</param>
        /// <param name="parametros">Lista opcional de parâmetros de query</param>
        /// <param name="cancellationToken">Token de cancelamento opcional</param>
        /// <returns>Resposta da requisição</returns>
        Task<IRestResponse> GetAsync(string resource, Dictionary<string, object>? parametros = null, CancellationToken cancellationToken = default);

        /// <summary>
        /// Faz uma requisição GET assíncrona tipada para o endpoint especificado
        /// </summary>
        /// <param name="resource">Caminho do endpoint</param>
        /// <param name="parametros">Lista opcional de parâmetros de query</param>
        /// <param name="cancellationToken">Token de cancelamento opcional</param>
        /// <typeparam name="T">Tipo do objeto que será retornado</typeparam>
        /// <returns>Objeto tipado resultado da requisição</returns>
        Task<T> GetAsync<T>(string resource, Dictionary<string, object>? parametros = null, CancellationToken cancellationToken = default);

        /// <summary>
        /// Faz uma requisição POST assíncrona com body JSON
        /// </summary>
        /// <param name="resource">Caminho do endpoint</param>
        /// <param name="parameters">Lista opcional de parâmetros</param>
        /// <param name="body">Objeto ou string para o corpo da requisição</param>
        /// <param name="cancellationToken">Token de cancelamento opcional</param>
        /// <returns>Objeto dinâmico resultado da requisição</returns>
        Task<IRestResponse> PostAsync(string resource, Dictionary<string, string>? parameters = null, object? body = null, CancellationToken cancellationToken = default);

        /// <summary>
        /// Faz uma requisição POST assíncrona tipada com body JSON
        /// </summary>
        /// <param name="resource">Caminho do endpoint</param>
        /// <param name="parameters">Lista opcional de parâmetros</param>
        /// <param name="body">Objeto ou string para o corpo da requisição</param>
        /// <param name="cancellationToken">Token de cancelamento opcional</param>
        /// <typeparam name="T">Tipo do objeto que será retornado</typeparam>
        /// <returns>Objeto tipado resultado da requisição</returns>
        Task<T> PostAsync<T>(string resource, Dictionary<string, string>? parameters = null, object? body = null, CancellationToken cancellationToken = default);

        /// <summary>
        /// Faz uma requisição POST assíncrona com URL dinâmica retornada no campo específico
        /// </summary>
        /// <param name="resource">Caminho do endpoint</param>
        /// <param name="body">Objeto que será serializado em JSON</param>
        /// <param name="campoUrlResposta">Nome do campo na resposta contendo a nova URL base</param>
        /// <param name="cancellationToken">Token de cancelamento opcional</param>
        /// <returns>Tupla contendo a resposta e a nova URL base extraída</returns>
        Task<(IRestResponse resposta, string novaUrlBase)> PostComUrlDinamicaAsync(string resource, 
            object body, string campoUrlResposta, CancellationToken cancellationToken = default);

        /// <summary>
        /// Faz uma requisição POST assíncrona com URL dinâmica e retorna resultado tipado
        /// </summary>
        /// <param name="resource">Caminho do endpoint</param>
        /// <param name="body">Objeto que será serializado em JSON</param>
        /// <param name="campoUrlResposta">Nome do campo na resposta contendo a nova URL base</param>
        /// <param name="cancellationToken">Token de cancelamento opcional</param>
        /// <typeparam name="T">Tipo do objeto que será retornado</typeparam>
        /// <returns>Tupla contendo o resultado tipado e a nova URL base extraída</returns>
        Task<(T resultado, string novaUrlBase)> PostComUrlDinamicaAsync<T>(string resource, 
            object body, string campoUrlResposta, CancellationToken cancellationToken = default);

        /// <summary>
        /// Faz uma requisição PUT assíncrona com body JSON
        /// </summary>
        /// <param name="resource">Caminho do endpoint</param>
        /// <param name="body">Objeto ou string para o corpo da requisição</param>
        /// <param name="cancellationToken">Token de cancelamento opcional</param>
        /// <returns>Objeto dinâmico resultado da requisição</returns>
        Task<IRestResponse> PutAsync(string resource, object? body = null, CancellationToken cancellationToken = default);

        /// <summary>
        /// Faz uma requisição PUT assíncrona tipada com body JSON
        /// </summary>
        /// <param name="resource">Caminho do endpoint</param>
        /// <param name="body">Objeto ou string para o corpo da requisição</param>
        /// <param name="cancellationToken">Token de cancelamento opcional</param>
        /// <typeparam name="T">Tipo do objeto que será retornado</typeparam>
        /// <returns>Objeto tipado resultado da requisição</returns>
        Task<T> PutAsync<T>(string resource, object? body = null, CancellationToken cancellationToken = default);

        /// <summary>
        /// Faz uma requisição DELETE assíncrona
        /// </summary>
        /// <param name="resource">Caminho do endpoint</param>
        /// <param name="cancellationToken">Token de cancelamento opcional</param>
        /// <returns>Objeto dinâmico resultado da requisição</returns>
        Task<IRestResponse> DeleteAsync(string resource, CancellationToken cancellationToken = default);

        /// <summary>
        /// Faz uma requisição DELETE assíncrona tipada
        /// </summary>
        /// <param name="resource">Caminho do endpoint</param>
        /// <param name="cancellationToken">Token de cancelamento opcional</param>
        /// <typeparam name="T">Tipo do objeto que será retornado</typeparam>
        /// <returns>Objeto tipado resultado da requisição</returns>
        Task<T> DeleteAsync<T>(string resource, CancellationToken cancellationToken = default);

        /// <summary>
        /// Faz uma requisição DELETE com body usando HttpClient nativo
        /// </summary>
        /// <param name="resource">Caminho do endpoint</param>
        /// <param name="body">Objeto que será serializado em JSON para o corpo da requisição</param>
        /// <param name="cancellationToken">Token de cancelamento opcional</param>
        /// <returns>Resposta HTTP da requisição</returns>
        Task<HttpResponseMessage> DeleteHttpClientAsync<T>(string resource, T? body = null, CancellationToken cancellationToken = default) where T : class;

        /// <summary>
        /// Método auxiliar para extrair URL de um campo específico da resposta
        /// </summary>
        /// <param name="resposta">Resposta da requisição</param>
        /// <param name="campoUrl">Nome do campo que contém a URL</param>
        /// <returns>URL extraída do campo especificado</returns>
        string ExtrairUrlDaResposta(IRestResponse resposta, string campoUrl);
    }
}
