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
            var response = ExecutarRequisicao(request);

            return response;
        }

        public IRestResponse RetornoRequisicaoSemTratamento(Method metodo, string urlMetodo,
            IDictionary<string, string> headers, object dados = null)
        {
            var requisicao = ConfigurarRequisicao(metodo, urlMetodo, headers, dados);
            var response = ExecutarRequisicaoSemTratamento(requisicao);

            return response;
        }

        public string RetornoRequisicaoConfigurandoRequisicao(Func<RestRequest> configuararRequisicao)
        {
            var requisicao = ConfigurarRequisicaoInvoke(configuararRequisicao);
            var resultado = ExecutarRequisicao(requisicao);

            return resultado;
        }

        public string RetornoRequisicaoConfigurandoExecucao(Func<string> requisicao)
        {
            var resultado = ExecutarRequisicaoInvoke(requisicao);

            return resultado;
        }
    }
}
