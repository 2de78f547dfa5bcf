/*
 * Sends JSON requests to a REST API through one RestSharp client bound to a base URL, and turns
 * each HTTP result into either the response text or an exception. Subclasses call the protected
 * ExecutarRequisicao, which builds the request with ConfigurarRequisicao and then runs and
 * classifies it in the private overload. The shared client is the only state the class keeps.
 */
using Newtonsoft.Json;
using Mivorio.Empresarial.IntegracaoStone.Entidades.Excecoes;
using RestSharp;
using System;
using System.Net;
using System.Text;

namespace Mivorio.Empresarial.IntegracaoStone.Api
{
    public class ApiBase
    {
        private readonly RestClient _api;

        public ApiBase(string urlBase)
        {
            _api = new RestClient(urlBase);
        }

        private RestRequest ConfigurarRequisicao(Method metodo, string urlMetodo, object dados, string token)
        {
            var requisicao = new RestRequest
            {
                RequestFormat = DataFormat.Json,
                Method = metodo,
                Resource = urlMetodo,
            };

            // The Authorization and Content-Type headers are added only when a token is passed;
            // with the default empty token the request goes out without them. The token becomes
            // the Basic user name with an empty password, so token "abc" is encoded from "abc:".
            if (token != "")
            {
                requisicao.AddHeader("Authorization", $"Basic {Convert.ToBase64String(Encoding.UTF8.GetBytes(token + ":"))}");
                requisicao.AddHeader("Content-Type", "application/json");
            }

            // The body is the JSON form of dados; with null dados the request has no body.
            if (dados != null)
                requisicao.AddParameter("application/json", JsonConvert.SerializeObject(dados), ParameterType.RequestBody);

            return requisicao;
        }

        private string ExecutarRequisicao(RestRequest requisicao)
        {
            var resposta = _api.Execute(requisicao);
            var conteudoResposta = resposta.Content ?? string.Empty;

            switch (resposta.StatusCode)
            {
                // A zero status and a 500 both count as the API being unreachable; RestSharp
                // reports zero when no HTTP response came back.
                case (HttpStatusCode)0:
                case HttpStatusCode.InternalServerError:
                    throw new ApiIndisponivelExcecao("Não foi possível realizar a conexão com a API.");

                case HttpStatusCode.Unauthorized:
                    throw new ApiRequisicaoExcecao("Acesso à API não autorizado. Verifique as credenciais.");

                // A 412 carries a JSON body whose "message" field becomes the exception text, with
                // a fixed text used when that field is absent.
                case HttpStatusCode.PreconditionFailed:
                    var mensagem = JsonConvert.DeserializeObject<Mensagem>(conteudoResposta);
                    throw new ApiRequisicaoExcecao(mensagem?.MensagemRetorno ?? "Conexão com a API falhou.");

                default:
                    // Any status other than 200, 201 included, throws with the raw body as the
                    // message; a body containing "This order is closed." is returned as if it
                    // succeeded.
                    if (resposta.StatusCode != HttpStatusCode.OK && !conteudoResposta.Contains("This order is closed."))
                        throw new ApiRequisicaoExcecao(conteudoResposta);

                    return conteudoResposta;
            }
        }

        /// <summary>
        /// Método para realizar requisições à API.
        /// </summary>
        protected string ExecutarRequisicao(Method metodo, string urlMetodo, object dados = null, string token = "")
        {
            return ExecutarRequisicao(ConfigurarRequisicao(metodo, urlMetodo, dados, token));
        }
    }
}
