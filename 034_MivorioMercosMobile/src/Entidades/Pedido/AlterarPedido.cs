/*
 * Request body for changing an order's type and item prices. Itens starts as an empty list, so
 * callers can add to it without a null check.
 */
using Newtonsoft.Json;
using System.Collections.Generic;

namespace Mivorio.MercosMobile.Entidades.Pedido
{
    public class AlterarPedido
    {
        [JsonProperty("tipo_pedido_id")]
        public long? TipoPedidoId { get; set; }

        [JsonProperty("itens")]
        public List<AlterarPedidoItem> Itens { get; set; } = new List<AlterarPedidoItem>();
    }
}
