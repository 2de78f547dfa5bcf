/*
 * Order type in JSON. The nullable id and Excluido flag use Ignore, so when null they are left out
 * on write and skipped on read.
 */
using Newtonsoft.Json;

namespace Mivorio.MercosMobile.Entidades.Pedido
{
    public class TipoPedidoIntegracao
    {
        [JsonProperty(PropertyName = "id", NullValueHandling = NullValueHandling.Ignore)]

        public long? CodigoTipoPedido { get; set; }

        [JsonProperty(PropertyName = "nome")]
        public string NomeTipoPedido { get; set; }

        [JsonProperty(PropertyName = "excluido", NullValueHandling = NullValueHandling.Ignore)]
        public bool? Excluido { get; set; }
    }
}
