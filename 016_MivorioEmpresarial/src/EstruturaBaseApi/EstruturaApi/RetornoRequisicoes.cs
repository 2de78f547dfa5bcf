/*
 * Implements IBaseCrud over an IExecucaoRequisicoes. Each operation maps to an HTTP verb, sends
 * the header set fixed at construction, and deserializes the reply body with Json.NET into
 * ResponseBase. Every call goes through RetornoRequisicaoPadrao. As a result, a failed connection
 * or a non-200 status surfaces as an exception rather than as a ResponseBase with Sucesso false.
 */
using Newtonsoft.Json;
using Mivorio.Empresarial.EstruturaBaseApi.Entities;
using Mivorio.Empresarial.EstruturaBaseApi.Interfaces;
using RestSharp;
using System.Collections.Generic;

namespace Mivorio.Empresarial.EstruturaBaseApi.EstruturaApi
{
    public class RetornoRequisicoes<T> : IBaseCrud<T> where T : class
    {
        private readonly IExecucaoRequisicoes _execucaoRequisicoes;
        /// <summary>
        /// The same dictionary is sent with every request. It must not be null, because
        /// ConfigurarRequisicao calls Any() on it.
        /// </summary>
        private readonly IDictionary<string, string> _headers;

        public RetornoRequisicoes(IExecucaoRequisicoes execucaoRequisicoes, IDictionary<string, string> headers)
        {
            _execucaoRequisicoes = execucaoRequisicoes;
            _headers = headers;
        }

        public ResponseBase<bool> Alterar(T entidade, string url, string token = null)
        {
            // A null url becomes an empty resource, so the request targets the client's base URL.
            // The entity is serialized as the JSON body.
            var retorno = _execucaoRequisicoes.RetornoRequisicaoPadrao(Method.PUT, url ?? "", _headers, entidade);            
            return JsonConvert.DeserializeObject<ResponseBase<bool>>(retorno);
        }

        public ResponseBase<T> BuscarPorId(string url, string token = null)
        {
            var retorno = _execucaoRequisicoes.RetornoRequisicaoPadrao(Method.GET, url ?? "", _headers);
            return JsonConvert.DeserializeObject<ResponseBase<T>>(retorno);
        }

        public IEnumerable<ResponseBase<T>> BuscarTodos(string url, string token = null)
        {
            var retorno = _execucaoRequisicoes.RetornoRequisicaoPadrao(Method.GET, url ?? "", _headers);
            // The body must be a JSON array of envelopes, each carrying one T, not a single
            // envelope holding a list.
            return JsonConvert.DeserializeObject<IEnumerable<ResponseBase<T>>>(retorno);
        }

        public ResponseBase<bool> Deletar(string url, string token = null)
        {
            var retorno = _execucaoRequisicoes.RetornoRequisicaoPadrao(Method.DELETE, url ?? "", _headers);
            return JsonConvert.DeserializeObject<ResponseBase<bool>>(retorno);
        }

        public ResponseBase<bool> Gravar(T entidade, string url, string token = null)
        {
            var retorno = _execucaoRequisicoes.RetornoRequisicaoPadrao(Method.POST, url ?? "", _headers, entidade);
            return JsonConvert.DeserializeObject<ResponseBase<bool>>(retorno);
        }
    }
}
