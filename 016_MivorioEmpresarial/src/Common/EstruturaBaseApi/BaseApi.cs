/*
 * Wraps a RestSharp client bound to one base URL and gives subclasses helpers to build and run
 * JSON requests. ConfigurarRequisicao first applies process-wide TLS settings, then builds a
 * request from a verb, a resource path, headers and an optional body. ExecutarRequisicao runs that
 * request and turns failures into exceptions, while ExecutarRequisicaoSemTratamento returns the
 * raw response.
 */
using Newtonsoft.Json;
using Mivorio.Empresarial.EstruturaBaseApi.Excecoes;
using RestSharp;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;

namespace Mivorio.Empresarial.Common.EstruturaBaseApi
{
    public class BaseApi
    {
        protected readonly RestClient _api;

        public BaseApi(string url)
        {
            _api = new RestClient(url);
        }

        protected string ExecutarRequisicao(RestRequest requisicao)
        {
            var retorno = _api.Execute(requisicao);

            // A status of zero means no HTTP status came back at all, so this is reported as the
            // Api being unreachable.
            if (retorno.StatusCode == 0)
            {
                throw new ApiIndisponivelExcecao("Não foi possível realizar a conexão com a Api.");
            }

            // Any other status, even 201 or 204, throws with the response body as the message.
            if (retorno.StatusCode != HttpStatusCode.OK)
            {
                throw new ApiRequisicaoExcecao(retorno.Content);
            }

            return retorno.Content;
        }

        private void DefinirProtocolosTlsSsl()
        {
            // These ServicePointManager settings are static, so they affect every connection in
            // the process and replace any protocol set already chosen.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls11
                              | SecurityProtocolType.Tls12;

            ServicePointManager.Expect100Continue = true;
        }

        protected RestRequest ConfigurarRequisicao(Method metodo, string urlMetodo,
            IDictionary<string, string> headers, object dados)
        {
            DefinirProtocolosTlsSsl();
            var requisicao = new RestRequest
            {
                RequestFormat = DataFormat.Json,
                Method = metodo,
                Resource = urlMetodo
            };

            // headers must not be null, since Any() throws on null; an empty dictionary simply
            // adds no headers.
            if (headers.Any())
            {
                foreach (var header in headers)
                {
                    requisicao.AddHeader(header.Key ?? "", header.Value ?? "");
                }
            }

            if (dados != null)
            {
                // The body is serialized with Json.NET and sent as the request body with content
                // type application/json.
                requisicao.AddParameter("application/json", JsonConvert.SerializeObject(dados),
                    ParameterType.RequestBody);
            }

            return requisicao;
        }


        protected RestRequest ConfigurarRequisicaoInvoke(Func<RestRequest> configuararRequisicao)
        {
            DefinirProtocolosTlsSsl();

            return configuararRequisicao.Invoke();
        }

        protected IRestResponse ExecutarRequisicaoSemTratamento(RestRequest requisicao)
        {
            return _api.Execute(requisicao);
        }

        /// <summary>
        /// Runs the delegate as it is, with no TLS setup or status check.
        /// </summary>
        protected string ExecutarRequisicaoInvoke(Func<string> requisicao)
        {
            return requisicao.Invoke();
        }
    }
}
