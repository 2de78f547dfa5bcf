/*
 * Pairs a seller id with a commission percentage, held as double rather than decimal, within an
 * order.
 */
using Newtonsoft.Json;

namespace Mivorio.MercosMobile.Entidades.Pedido
{
    public class ComissaoVendedor
    {
        [JsonProperty(PropertyName = "vendedor_id")]
        public int CodigoVendedor { get; set; }

        [JsonProperty(PropertyName = "percentual")]
        public double PercentualComissao { get; set; }
    }
}
