/*
 * Exposes BaseApi's protected helpers through IExecucaoRequisicoes, pairing one way of building a
 * request with one way of running it. The standard and raw variants both build through
 * ConfigurarRequisicao and differ only in whether non-200 replies throw. The delegate variants let
 * the caller build the request, or make the whole call, itself.
 */
using Mivorio.Empresarial.Common.EstruturaBaseApi;
using Mivorio.Empresarial.EstruturaBaseApi.Interfaces;
using RestSharp;
using System;
using System.Collections.Generic;

namespace Mivorio.Empresarial.EstruturaBaseApi.EstruturaApi
{
    public class ExecucaoRequisicoes : BaseApi, IExecucaoRequisicoes
    {
        public ExecucaoRequisicoes(string url) : base(url)
        {

        }

        public string RetornoRequisicaoPadrao(Method metodo, string urlMetodo,
            IDictionary<string, string> headers, object dados = null)
        {
            var request = ConfigurarRequisicao(metodo, urlMetodo, headers, dados);

            return ExecutarRequisicao(request);
        }

        public IRestResponse RetornoRequisicaoSemTratamento(Method metodo, string urlMetodo,
            IDictionary<string, string> headers, object dados = null)
        {
            var requisicao = ConfigurarRequisicao(metodo, urlMetodo, headers, dados);

            return ExecutarRequisicaoSemTratamento(requisicao);
        }

        public string RetornoRequisicaoConfigurandoRequisicao(Func<RestRequest> configuararRequisicao)
        {
            var requisicao = ConfigurarRequisicaoInvoke(configuararRequisicao);

            return ExecutarRequisicao(requisicao);
        }

        /// <summary>
        /// Whatever string the delegate returns comes back unchanged, with no TLS setup or status
        /// check.
        /// </summary>
        public string RetornoRequisicaoConfigurandoExecucao(Func<string> requisicao)
        {
            return ExecutarRequisicaoInvoke(requisicao);
        }
    }
}
