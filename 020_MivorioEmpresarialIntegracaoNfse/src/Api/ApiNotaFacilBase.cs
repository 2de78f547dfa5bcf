/*
 * Shared transport for the NotaFacil client. ConfigurarRequisicao builds a JSON RestRequest with
 * auth and company headers, and ExecutarRequisicao runs it and returns the body text.
 * Authentication depends on the protected _token, which subclasses set. Until _token is non-null,
 * requests carry the secret key instead of a bearer token.
 */
using RestSharp;
using System;
using System.Net;
using Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.Excessoes;
using Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.Login;
using Newtonsoft.Json;


namespace Mivorio.Empresarial.IntegracaoNfseNotaFacil.Api
{
    public class ApiNotaFacilBase
    {
        /// <summary>
        /// One client bound to urlBase is reused for every request, and each request's Resource is
        /// a relative path.
        /// </summary>
        private readonly RestClient _api;
        protected string _token;

        public ApiNotaFacilBase(string urlBase)
        {
            _api = new RestClient(urlBase);
        }

        protected string ExecutarRequisicao(RestRequest requisicao)
        {
            try
            {
                var retorno = _api.Execute(requisicao);
                // A status code of 0 means no HTTP response arrived at all. Any real status,
                // including 4xx and 5xx, falls through and its body is returned.
                if (retorno.StatusCode == 0)
                {
                    throw new ApiIndisponivelExcecao("Não foi possível realizar a conexão com a Api.");
                }
                return retorno.Content;
            }
            catch (Exception e)
            {
                // Every failure, including ApiIndisponivelExcecao, reaches callers as a plain
                // Exception that carries only the original message.
                throw new Exception(e.Message);
            }
        }

        protected RestRequest ConfigurarRequisicao(Method metodo, string urlMetodo, object dados, string codigoEmpresaNotaFacil)
        {
            // Sets the process-wide ServicePointManager protocol on every request, which affects
            // all other connections in the process too.
            ObterProtocoloTls12();

            var request = new RestRequest
            {
                RequestFormat = DataFormat.Json,
                Method = metodo,
                Resource = urlMetodo,
            };
            if (_token is null)
            {
                request.AddHeader("secret-key", new LoginEnvio().ChaveSecreta);
            }
            else
            {
                request.AddHeader("Authorization", "Bearer " + _token);
            }

            if (codigoEmpresaNotaFacil != null)
            {
                request.AddHeader("consumer-id", (codigoEmpresaNotaFacil is null) ? "" : codigoEmpresaNotaFacil);
            }

            request.AddHeader("Content-Type", "application/json");

            if (dados != null)
            {
                // The body is serialized with Newtonsoft and added as the raw request body, so the
                // JsonProperty names on the entity types decide the field names sent.
                request.AddParameter("application/json", JsonConvert.SerializeObject(dados), ParameterType.RequestBody);
            }

            return request;
        }

        private void ObterProtocoloTls12()
        {
            Enum.TryParse("Tls12", out SecurityProtocolType security);
            ServicePointManager.SecurityProtocol = security;
        }

        protected string ExecutarRequisicao(Method metodo, string urlMetodo, object dados, string codigoEmpresaNotaFacil)
        {
            return ExecutarRequisicao(ConfigurarRequisicao(metodo, urlMetodo, dados, codigoEmpresaNotaFacil));
        }
    }
}
