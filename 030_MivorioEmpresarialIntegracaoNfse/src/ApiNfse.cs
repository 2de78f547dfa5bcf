/*
 * Wraps an NFS-e REST API. Each public call builds a JSON POST, fetches a fresh bearer token,
 * executes the request and returns a typed object or throws an exception. ConfigurarRequisicao
 * calls BuscarAutorizacao, which sends its own GET to /conta/acesso through the RestRequest
 * overload of ExecutarRequisicao, so every API call makes two HTTP round trips. A status of 0
 * raises ApiRequisicaoExcecao, and any status other than 200 raises ApiRetornoExcecao built from
 * the error body. Successful bodies are deserialized with Newtonsoft.Json.
 */
using Newtonsoft.Json;
using Mivorio.Empresarial.IntegracaoNfse.Entidades;
using Mivorio.Empresarial.IntegracaoNfse.Entidades.Retorno.Emissao;
using RestSharp;
using System;
using System.Linq;
using Mivorio.Empresarial.IntegracaoNfse.Excecoes;
using System.Net;
using Entidade = Mivorio.Empresarial.IntegracaoNfse.Entidades;

namespace Mivorio.Empresarial.IntegracaoNfse
{
    public class ApiNfse
    {
        private readonly RestClient _api;

        /// <summary>
        /// Base address used by the parameterless constructor; a run may point it at another host.
        /// </summary>
        public static string UrlBase { get; set; } = "https://nfse.servico.example/api/v1";

        public ApiNfse()
        {
            // UrlBase is read only here, so changing it later affects instances built afterwards,
            // not this one.
            _api = new RestClient(UrlBase);
        }
        public ApiNfse(string url)
        {
            _api = new RestClient(url);
        }

        private T ExecutarRequisicao<T>(Method metodo, string urlMetodo = "", object dados = null) where T : new()
        {
            return ExecutarRequisicao<T>(ConfigurarRequisicao(metodo, urlMetodo, dados));
        }
        private T ExecutarRequisicao<T>(RestRequest requisicao) where T : new()
        {
            // Only the status and the raw Content are used below; the body is parsed again by
            // JsonConvert at the end.
            IRestResponse<T> response = _api.Execute<T>(requisicao);
            // RestSharp reports status 0 when no HTTP response arrived, such as on a refused
            // connection, and ErrorMessage then holds the transport error text.
            if (response.StatusCode == 0)
            {
                throw new ApiRequisicaoExcecao("Não foi possível realizar a conexão com a Api." + Environment.NewLine + response.ErrorMessage);
            }

            // Any status other than 200, including other 2xx codes, goes to TratarRetornoErro,
            // which always throws, so the return below runs only for 200.
            if (response.StatusCode != HttpStatusCode.OK)
            {
                TratarRetornoErro(response.Content);
            }

            return JsonConvert.DeserializeObject<T>(response.Content);
        }
        private RestRequest ConfigurarRequisicao(Method metodo, string urlMetodo, object dados)
        {
            var requisicao = new RestRequest(Method.GET);
            requisicao.RequestFormat = DataFormat.Json;
            requisicao.Method = metodo;
            // A token is fetched for every request built here. BuscarAutorizacao does not go
            // through this method, so there is no recursion.
            requisicao.AddHeader("Authorization", "Bearer " + BuscarAutorizacao());
            requisicao.Resource = urlMetodo;
            if (dados != null)
            {
                var json = JsonConvert.SerializeObject(dados, Formatting.Indented);
                requisicao.AddParameter("application/json", json, ParameterType.RequestBody);
            }
            return requisicao;
        }
        private void TratarRetornoErro(string dados)
        {
            var retorno = JsonConvert.DeserializeObject<RetornoErro>(dados);
            // Message gets the first entry and RetornoErro gets the last; with a single entry both
            // hold the same text.
            throw new ApiRetornoExcecao(retorno.Errors.FirstOrDefault(), retorno.Errors.LastOrDefault());
        }
        private string BuscarAutorizacao()
        {
            // RestRequest defaults to GET, and this request carries no Authorization header.
            RestRequest requisicao = new RestRequest { Resource = "/conta/acesso" };
            return ExecutarRequisicao<RetornoAutorizacao>(requisicao).Token;
        }

        #region Métodos da API

        public RetornoRequisicao<Retorno> Emitir(Entidade.Emissao.NotasTransmissao dados)
        {
            return ExecutarRequisicao<RetornoRequisicao<Retorno>>(Method.POST, "/nfse/emitir", dados);
        }
        public RetornoRequisicao<Retorno> Cancelar(Entidade.Cancelamento.NotaCancelamento dados)
        {
            return ExecutarRequisicao<RetornoRequisicao<Retorno>>(Method.POST, "/nfse/cancelar", dados);
        }
        public RetornoRequisicao<Retorno> Consultar(ConsultarRps dados)
        {
            return ExecutarRequisicao<RetornoRequisicao<Retorno>>(Method.POST, "/nfse/consultar", dados);
        }

        #endregion Métodos da API
    }
}
