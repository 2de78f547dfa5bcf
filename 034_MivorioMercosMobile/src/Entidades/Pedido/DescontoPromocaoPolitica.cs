/*
 * Pairs a rule id with its discount amount. Order items use it for both promotion and policy
 * discounts.
 */
using Newtonsoft.Json;

namespace Mivorio.MercosMobile.Entidades.Pedido
{
    public class DescontoPromocaoPolitica
    {
        [JsonProperty(PropertyName = "regra_id")]
        public int CodigoRegra { get; set; }

        [JsonProperty(PropertyName = "desconto")]
        public decimal ValorDesconto { get; set; }
    }
}
