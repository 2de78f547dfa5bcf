/*
 * Sale request sent to the API, filled by ProcessaVenda.BuscarVenda from the invoice. It holds the
 * traveller, the controlled products merged by code, the store's dollar rate (sent as
 * valorCotacaoLoja) and the domestic and imported totals. A null Cliente drops viajanteParametro
 * from the JSON, but a null Produtos is still written.
 */
using Newtonsoft.Json;
using Mivorio.Empresarial.IntegracaoTalroLix.Entidades;
using System.Collections.Generic;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Parametros
{
    public class ParametrosVenda
    {
        [JsonProperty(PropertyName = "viajanteParametro", NullValueHandling = NullValueHandling.Ignore)]
        public ViajanteParametro Cliente;

        [JsonProperty(PropertyName = "produtosControleQuantitativo")]
        public List<Produto> Produtos;

        [JsonProperty(PropertyName = "valorCotacaoLoja")]
        public decimal ValorDolarUtilizado;

        [JsonProperty(PropertyName = "valorTotalItensNacionais")]
        public decimal ValorTotalItensNacionais;

        [JsonProperty(PropertyName = "valorTotalItensImportados")]
        public decimal ValorTotalItensImportados;

    }
}
