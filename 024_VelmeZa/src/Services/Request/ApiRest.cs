using VelmeZa.Contracts.Request;
using VelmeZa.Entities.Request;
using VelmeZa.Exceptions;
using RestSharp;
using System.Collections.Generic;
using System.Net;

namespace VelmeZa.Services.Request
{

    /// <summary>
    /// Serviço responsável pela execução das chamadas para a API Rest.
    /// </summary>
    public sealed class ApiRest : IApiRest
    {

        internal readonly RestClient _api;

        /// <summary>
        /// Inicializa uma nova instância da classe <see cref="ApiRest"/>.
        /// </summary>
        /// <param name="urlBaseRest">Url padrão da API.</param>
        public ApiRest(string urlBaseRest)
        {
            _api = new RestClient(urlBaseRest);
        }

        /// <summary>
        /// Executa a requisição na API.
        /// </summary>
        /// <param name="requisicao">Objeto REST Request.</param>
        public IRestResponse Execute(RestRequest requisicao) => _api.Execute(requisicao);

        /// <summary>
        /// Valida a resposta da condição esperada.
        /// </summary>
        /// <param name="response">Resposta recebida.</param>
        /// <param name="ExpectedStatus">Status esperados para a resposta.</param>
        public IRestResponse ValidatingResponse(IRestResponse response, List<HttpStatusCode> ExpectedStatus)
        {
            // Any status not in the list throws ExceptionApiRest. Callers catch it and turn it
            // into a notification failure.
            if (!ExpectedStatus.Contains(response.StatusCode)) throw new ExceptionApiRest(response);
            return response;
        }

        /// <summary>
        /// Executa a requisição definida no objeto de configuração.
        /// </summary>
        /// <param name="configureRest">Definições de configuração de requisição Rest.</param>
        public IRestResponse ExecuteRequest(ConfigureRest configureRest) => ValidatingResponse(Execute(configureRest.RestRequestConfigured), configureRest.ExpectedStatus);

        /// <summary>
        /// Strips the version segment, so "base/api/v1" becomes "base".
        /// </summary>
        public string RetornarUrlIntegracao() => _api.BaseUrl.ToString().Replace("/api/v1", "");
    }
}
