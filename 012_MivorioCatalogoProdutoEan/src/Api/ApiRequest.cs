/*
 * Sends JSON requests to the catalogue API with RestSharp and returns the raw response body. Each
 * ApiRequest binds a client to UrlBase when it is built. Derived classes call the protected
 * ExecutarRequisicao with an HTTP method and a relative resource. Each call builds a fresh
 * request, runs it synchronously and throws HttpRequestException if it fails.
 */
using Newtonsoft.Json;
using RestSharp;
using System;
using System.Net;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Net.Security;
using System.Security.Cryptography.X509Certificates;

namespace Mivorio.CatalogoProdutoEan.Api
{
    public class ApiRequest
    {
        private readonly RestClient _api;

        public ApiRequest()
        {
            // UrlBase is read only here, so changing it later affects instances created
            // afterwards, not this one.
            this._api = new RestClient(AmbienteIntegracao());
        }

        /// <summary>
        /// Base address of the catalogue API; a run may point it at another host.
        /// </summary>
        public static string UrlBase { get; set; } = "https://localhost:44370/";

        private static string AmbienteIntegracao() =>
                        UrlBase;
        
        private string ExecutarRequisicao(RestRequest requisicao)
        {
            // Only the body is returned on success; status code and transport errors are raised to
            // callers.
            IRestResponse result = this._api.Execute(requisicao);
            if (!result.IsSuccessful)
                throw new HttpRequestException($"{(int)result.StatusCode} {result.StatusDescription} {result.ErrorMessage}", result.ErrorException);
            return result.Content;
        }

        private RestRequest ConfigurarRequisicao(Method metodo, string urlMetodo)
        {
            var request = new RestRequest()
            {
                RequestFormat = DataFormat.Json,
                Method = metodo,
                Resource = $"{urlMetodo}"
            };

            request.AddHeader("Content-Type", "application/json");
            request.AddHeader("Authorization", "Bearer YOUR_API_TOKEN");

            // These are static ServicePointManager settings, so every request built here reapplies
            // them for the whole process.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
            ServicePointManager.Expect100Continue = true;

            return request;
        }

        protected string ExecutarRequisicao(Method metodo, string urlMetodo) => ExecutarRequisicao(ConfigurarRequisicao(metodo, urlMetodo));
    }
}
