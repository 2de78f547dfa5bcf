/*
 * One item of an order change: the item id and the net price to send.
 */
using Newtonsoft.Json;

namespace Mivorio.MercosMobile.Entidades.Pedido
{
    public class AlterarPedidoItem
    {
        [JsonProperty("id")]
        public int Id { get; set; }

        [JsonProperty("preco_liquido")]
        public decimal PrecoLiquido { get; set; }
    }
}
