/*
 * Order body holding the item list, customer, closed flag and POI payment settings, keyed to the
 * JSON names items, customer, closed and poi_payment_settings.
 */
using Newtonsoft.Json;
using System.Collections.Generic;

namespace Mivorio.Empresarial.IntegracaoStone.Entidades.Pedido
{
    public class Pedido
    {
        [JsonProperty("items")]
        public List<Item> Itens { get; set; }

        [JsonProperty("customer")]
        public Cliente Cliente { get; set; }

        [JsonProperty("closed")]
        public bool Fechado { get; set; }

        [JsonProperty("poi_payment_settings")]
        public PagamentoPOI PagamentoPOI { get; set; }
    }
}
