/*
 * Partial return request holding the sale reference, the controlled products and the domestic and
 * imported totals. When Produtos is null, the produtosControleQuantitativo key is left out of the
 * JSON. Both totals are always written, as 0 when unset.
 */
using Newtonsoft.Json;
using Mivorio.Empresarial.IntegracaoTalroLix.Entidades;
using System.Collections.Generic;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Parametros
{
    public class ParametrosDevolucaoParcial
    {
        [JsonProperty(PropertyName = "venda")]
        public ParametrosVendaDevolucaoEntrega Venda;

        [JsonProperty(PropertyName = "produtosControleQuantitativo", NullValueHandling = NullValueHandling.Ignore)]
        public List<Produto> Produtos;

        [JsonProperty(PropertyName = "valorTotalItensNacionais")]
        public decimal ValorTotalItensNacionais;

        [JsonProperty(PropertyName = "valorTotalItensImportados")]
        public decimal ValorTotalItensImportados;
    }
}
