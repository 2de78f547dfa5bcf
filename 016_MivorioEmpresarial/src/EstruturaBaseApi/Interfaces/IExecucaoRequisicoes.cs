/*
 * A contract for running HTTP calls against a fixed base URL. Two methods build the request from a
 * verb, path, headers and optional body. The other two take a delegate that either builds the
 * request or performs the whole call.
 */
using RestSharp;
using System;
using System.Collections.Generic;

namespace Mivorio.Empresarial.EstruturaBaseApi.Interfaces
{
    public interface IExecucaoRequisicoes
    {
        string RetornoRequisicaoPadrao(Method metodo, string urlMetodo,
            IDictionary<string, string> headers, object dados = null);

        IRestResponse RetornoRequisicaoSemTratamento(Method metodo, string urlMetodo,
            IDictionary<string, string> headers, object dados = null);

        string RetornoRequisicaoConfigurandoRequisicao(Func<RestRequest> configuararRequisicao);
        string RetornoRequisicaoConfigurandoExecucao(Func<string> requisicao);        
    }
}
