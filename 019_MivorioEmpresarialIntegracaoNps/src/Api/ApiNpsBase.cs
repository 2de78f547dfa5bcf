/*
 * Base HTTP client for the NPS API that wraps one RestSharp client bound to the base URL given at
 * construction. Subclasses call the three-argument ExecutarRequisicao overload, which builds a
 * JSON request with ConfigurarRequisicao and passes it to the RestRequest overload. That overload
 * sends the request and returns the raw response body as a string, leaving deserialization to the
 * caller. Connection failures surface as ApiExcecao.
 */
using Newtonsoft.Json;
using RestSharp;
using System;
using System.Net;

namespace Mivorio.Empresarial.IntegracaoNps.Api
{
    public class ApiNpsBase
    {
        /// <summary>
        /// Created once per instance and reused for every request, so all resources resolve against
        /// the same base URL.
        /// </summary>
        private readonly RestClient _api;

        public ApiNpsBase(string url)
        {
            _api = new RestClient(url);
        }

        protected string ExecutarRequisicao(RestRequest requisicao)
        {
            try
            {
                IRestResponse retorno = _api.Execute(requisicao);

                // Transport errors, 404 and 503 count as connection failures; any other status, including other
                // errors, returns its body for the caller to deserialize.
                if (retorno.ErrorException != null || retorno.StatusCode == HttpStatusCode.NotFound || retorno.StatusCode == HttpStatusCode.ServiceUnavailable)
                    throw new ApiExcecao("Não foi possível realizar a conexão com a api Nps");

                return retorno.Content;
            }
            catch (ApiExcecao excecao)
            {
                // Rethrows as a new ApiExcecao with the same message, so callers can tell
                // connection failures apart from other errors.
                throw new ApiExcecao(excecao.Message);
            }
            catch (Exception ex)
            {
                // Any other failure becomes a plain Exception that carries only the original
                // message.
                throw new Exception(ex.Message);
            }
        }

        protected RestRequest ConfigurarRequisicao(Method metodo, string urlMetodo, object dados)
        {
            RestRequest requisicao = new RestRequest()
            {
                RequestFormat = DataFormat.Json,
                Method = metodo,
                Resource = urlMetodo
            };

            // The Content-Type header is always set, even when there is no body.
            requisicao.AddHeader("Content-Type", "application/json");
            // With null data, as in the GET calls, no request body is added.
            if (dados != null)
                requisicao.AddParameter("application/json", JsonConvert.SerializeObject(dados), ParameterType.RequestBody);

            return requisicao;
        }

        protected string ExecutarRequisicao(Method metodo, string urlMetodo, object dados = null)
        {
            return ExecutarRequisicao(ConfigurarRequisicao(metodo, urlMetodo, dados));
        }
    }
}
