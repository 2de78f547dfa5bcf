/*
 * Builds a product lookup GET request: the enum's Description gives the resource path, and the
 * query string searches either by barcode or by description.
 */
using RestSharp;
using System;
using System.Linq;
using Mivorio.CatalogoProdutoEan.Enum;
using Mivorio.CatalogoProdutoEan.Services;

namespace Mivorio.CatalogoProdutoEan.Api
{
    public class Requests<T> : ApiRequest
    {
        public Requests()
        {
        }

        public string RequestGet(EUrlIntegracao url, string codigoBarra, string descricao) => 
            ExecutarRequisicao(Method.GET, $"{url.GetDescription<EUrlIntegracao>()}?{MontarConsulta(codigoBarra, descricao)}");

        private string MontarConsulta(string codigoBarra, string descricao) 
        {
            // A non-empty barcode takes precedence over the description. For example, ("", "a b")
            // yields "description=a%20b", and ("789", "x") yields "codigoBarra=789".
            if (string.IsNullOrEmpty(codigoBarra))
                return string.Concat("description=", Uri.EscapeDataString(descricao ?? string.Empty));
            else return string.Concat("codigoBarra=", codigoBarra);
        }
    }
}
