/*
 * Queries DUIMP declarations, their items, catalogue products and foreign operators through the
 * portal's REST endpoints. Constructing it logs in through the base class. Every query then builds
 * a request with autenticado set, so ConfiguraHeaders adds the stored tokens, and dictionary
 * entries become request parameters. Responses that are not 200 surface as exceptions from
 * ExecutarRequisicao, and the JSON body of the rest is turned into the return type with
 * Newtonsoft.Json.
 */
using Mivorio.Empresarial.Entities.Integracoes.Duimp;
using Mivorio.Empresarial.Entities.Integracoes.Duimp.ItemDuimp;
using Mivorio.Empresarial.Entities.Integracoes.Duimp.ProdutoDuimp;
using Mivorio.Empresarial.IntegracaoDUIMP.Models;
using Mivorio.Empresarial.IntegracaoDUIMP.Servicos.Base;
using RestSharp;
using System;
using System.Collections.Generic;
using System.Security.Cryptography.X509Certificates;

namespace Mivorio.Empresarial.IntegracaoDUIMP.Servicos
{
    public class ConsultaDuimpServico : ServicoBase
    {
        //Certificado digital
        public ConsultaDuimpServico(X509Certificate2 certificadoDigital) : base(certificadoDigital) { }

        //Client_ID/Client_Secret
        public ConsultaDuimpServico(string clientId, string clientSecret) : base(clientId, clientSecret) { }

        public void ConsultarChavesDuimp(string cnpjImportador)
        {
            var parametros = new Dictionary<string, object>
            {
                { "ni-importador", cnpjImportador }
            };

            ExecutarRequisicao(ConfigurarRequisicao(Method.POST, "/duimp-api/api/ext/duimp/chaves-acesso/importadores", parametros, true));
        }

        public DuimpRetorno BuscarDuimpUnica(string numeroDuimp)
        {
            var response = ExecutarRequisicao(ConfigurarRequisicao(Method.GET, $"/duimp-api/api/ext/duimp/{numeroDuimp}/1", null, true));

            return Newtonsoft.Json.JsonConvert.DeserializeObject<DuimpRetorno>(response.Content);
        }

        public ItemDuimpRetorno BuscarItemDuimp(string link)
        {
            // The link is inserted as is after /duimp-api/api/, so it must be a path relative to
            // that prefix.
            var response = ExecutarRequisicao(ConfigurarRequisicao(Method.GET, $"/duimp-api/api/{link}", null, true));

            return Newtonsoft.Json.JsonConvert.DeserializeObject<ItemDuimpRetorno>(response.Content);
        }

        public void BuscarDuimpPorPeriodo(DateTime dataInicial, DateTime dataFinal, string cpfCnpjImportador)
        {
            var parametros = new Dictionary<string, dynamic>();
            // Dates are sent as four-digit year, two-digit month and two-digit day, with the time
            // of day dropped.
            parametros.Add("data-inicio", dataInicial.ToString("yyyy-MM-dd"));
            parametros.Add("data-termino", dataFinal.ToString("yyyy-MM-dd"));

            ExecutarRequisicao(ConfigurarRequisicao(Method.GET, $"/duimp-api/api/ext/duimp/chaves-acesso/importadores/{cpfCnpjImportador}", parametros, true));
        }

        /// <summary>
        /// Runs only for requests built with autenticado true, after login has filled
        /// _tokensAcesso; the Authorization header carries the Set-Token value unchanged.
        /// </summary>
        protected override void ConfiguraHeaders(RestRequest requisicao)
        {
            requisicao.AddHeader("Authorization", _tokensAcesso.AuthorizationToken);
            requisicao.AddHeader("X-CSRF-Token", _tokensAcesso.XCSRFToken);
        }

        /// <summary>
        /// Each entry goes through AddParameter by name and value, which RestSharp places in the
        /// query string on GET and in the form body on POST.
        /// </summary>
        protected override void ConfiguraParametrosRequisicao(RestRequest requisicao, Dictionary<string, dynamic> dados)
        {
            foreach (var dado in dados)
            {
                requisicao.AddParameter(dado.Key, dado.Value);
            }
        }

        public ProdutoDuimpRetorno BuscarProduto(string cpfCnpjRaiz, long codigo, long versao)
        {
            var response = ExecutarRequisicao(ConfigurarRequisicao(Method.GET, $"catp/api/ext/produto/{cpfCnpjRaiz}/{codigo}/{versao}", null, true));

            return Newtonsoft.Json.JsonConvert.DeserializeObject<ProdutoDuimpRetorno>(response.Content);
        }

        /// <summary>
        /// Consulta os operadores estrangeiros cadastrados através de códigos de identificação específicos.
        /// </summary>
        /// <param name="cpfCnpjRaiz">CPF ou CNPJ com 8 dígitos.</param>
        /// <param name="codigo">Código do operador estrangeiro.</param>
        public List<OperadorEstangeiroRetorno> BuscarOperadorEstangeiro(string cpfCnpjRaiz, string codigo)
        {
            // With both filters blank, no request is made and an empty list comes back.
            if (string.IsNullOrWhiteSpace(cpfCnpjRaiz) &&
                string.IsNullOrWhiteSpace(codigo))
            {
                return new List<OperadorEstangeiroRetorno>();
            }

            // Only non-blank filters are sent: for example, cpfCnpjRaiz 12345678 with codigo null
            // sends just cpfCnpjRaiz=12345678.
            var parametros = new Dictionary<string, dynamic>();
            if (!string.IsNullOrWhiteSpace(cpfCnpjRaiz))
            {
                parametros.Add("cpfCnpjRaiz", cpfCnpjRaiz);
            }

            if (!string.IsNullOrWhiteSpace(codigo))
            {
                parametros.Add("codigo", codigo);
            }

            var response = ExecutarRequisicao(ConfigurarRequisicao(Method.GET, $"catp/api/ext/operador-estrangeiro", parametros, true));

            // A 200 response with an empty or whitespace body also yields an empty list rather
            // than being deserialized.
            if (string.IsNullOrWhiteSpace(response?.Content))
            {
                return new List<OperadorEstangeiroRetorno>();
            }

            return Newtonsoft.Json.JsonConvert.DeserializeObject<List<OperadorEstangeiroRetorno>>(response.Content);
        }
    }
}
