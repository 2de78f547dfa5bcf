/*
 * One order line: description, quantity and the value named Resultado, sent as "amount".
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoStone.Entidades.Pedido
{
    public class Item
    {
        /// <summary>
        /// Being a long, an unset amount serializes as 0.
        /// </summary>
        [JsonProperty("amount")]
        public long Resultado { get; set; }

        [JsonProperty("description")]
        public string Descricao { get; set; }

        [JsonProperty("quantity")]
        public long Quantidade { get; set; }
    }
}
