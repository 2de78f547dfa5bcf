/*
 * Wraps the Mercos REST endpoints for one entity type T behind typed calls that the integration
 * services use. Each method turns an EnumIntegracoesUrls value into a path through its enum
 * description, sometimes adds a record code or a query string, and hands the path to the request
 * helpers inherited from ApiBase. Reads deserialize the returned JSON into T with Json.NET, while
 * writes return the raw response text to the caller.
 */
using Newtonsoft.Json;
using Mivorio.MercosMobile.Api;
using Mivorio.MercosMobile.Requisicoes.Enumeradores;
using Mivorio.MercosMobile.Requisicoes.Interfaces;
using System;
using System.Collections.Generic;
using Mivorio.Empresarial.Utilitarios;
using RestSharp;

namespace Mivorio.MercosMobile.Requisicoes
{
    public class RequisicoesApi<T> : ApiBase, IMercosRequisicoes<T>
    {
        public RequisicoesApi(string aplicacaoToken, string empresaToken, bool homologacao, string versionamentoApi = "v1") : base(aplicacaoToken, empresaToken, homologacao, versionamentoApi)
        {
        }

        /// <summary>
        /// Deletes the record by appending its code to the endpoint path, for example
        /// "&lt;description&gt;/42" for codigo 42.
        /// </summary>
        public void Deletar(long codigo, EnumIntegracoesUrls url)
        {
            ExecutarRequisicaoDelete($"{UtilitarioEnumerador.BuscarDescricaoEnumerador(url)}/{codigo}");
        }

        public string Alterar(T entidade, long codigo, EnumIntegracoesUrls url, int? codigoReferencia = null)
        {
            return ExecutarRequisicaoPut($"{UtilitarioEnumerador.BuscarDescricaoEnumerador(url)}/{codigo}", entidade, codigoReferencia);
        }

        /// <summary>
        /// Sends the update to the bare endpoint path, with no code appended, so any identifier has
        /// to travel inside the entity itself.
        /// </summary>
        public string Alterar(T entidade, EnumIntegracoesUrls url, int? codigoReferencia = null)
        {
            return ExecutarRequisicaoPut($"{UtilitarioEnumerador.BuscarDescricaoEnumerador(url)}", entidade, codigoReferencia);
        }

        /// <summary>
        /// Sends a request the caller has already built in full, so no enum path is resolved here.
        /// </summary>
        public string Alterar(RestRequest requisicaoPersonalizada, int? codigoReferencia = null)
        {
            return ExecutarRequisicaoPut(requisicaoPersonalizada, codigoReferencia);
        }

        /// <summary>
        /// Sends the whole list in one request through the POST helper that returns the response
        /// content.
        /// </summary>
        public string AlterarEmLote(List<T> entidade, EnumIntegracoesUrls url, int? codigoReferencia = null)
        {
            return ExecutarRequisicaoPostRetornoContent($"{UtilitarioEnumerador.BuscarDescricaoEnumerador(url)}", entidade, codigoReferencia);
        }

        public T BuscarPorId(int codigo, EnumIntegracoesUrls url)
        {
            var retornoApi = (ExecutarRequisicaoGet($"{UtilitarioEnumerador.BuscarDescricaoEnumerador(url)}/{codigo}"));
            return JsonConvert.DeserializeObject<T>(retornoApi);
        }

        /// <summary>
        /// When dataAlteracao is given, a query parameter named by the AlteradoApos enum
        /// description is appended, holding the date in its default string form; with no date the
        /// full list is requested.
        /// </summary>
        public List<T> BuscarTodos(EnumIntegracoesUrls url, DateTime? dataAlteracao = null)
        {
            var retornoApi = ExecutarRequisicaoGet($"{UtilitarioEnumerador.BuscarDescricaoEnumerador(url)}{(dataAlteracao != null ? $"?{UtilitarioEnumerador.BuscarDescricaoEnumerador(EnumIntegracoesUrls.AlteradoApos)}={dataAlteracao}" : "")}");
            return JsonConvert.DeserializeObject<List<T>>(retornoApi);
        }

        public string Inserir(T entidade, EnumIntegracoesUrls url, int? codigoReferencia = null)
        {
            return ExecutarRequisicaoPost($"{UtilitarioEnumerador.BuscarDescricaoEnumerador(url)}", entidade, codigoReferencia);
        }

        /// <summary>
        /// Sends a caller-built request in place of an enum path, for endpoints that need custom
        /// headers or a custom body.
        /// </summary>
        public string Inserir(RestRequest requisicaoPersonalizada, int? codigoReferencia = null)
        {
            return ExecutarRequisicaoPost(requisicaoPersonalizada, codigoReferencia);
        }
    }
}
