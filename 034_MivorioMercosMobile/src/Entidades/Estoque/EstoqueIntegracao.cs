/*
 * Pairs a product id with its new stock balance, as JSON keys produto_id and novo_saldo.
 */
using Newtonsoft.Json;

namespace Mivorio.MercosMobile.Entidades.Estoque
{
    public class EstoqueIntegracao
    {
        [JsonProperty(PropertyName = "produto_id")]
        public int CodigoProduto { get; set; }

        [JsonProperty(PropertyName = "novo_saldo")]
        public decimal Estoque { get; set; }
    }
}
