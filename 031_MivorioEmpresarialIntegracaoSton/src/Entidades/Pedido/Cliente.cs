/*
 * Customer of an order, written as the JSON "name" and "email" keys.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoStone.Entidades.Pedido
{
    public class Cliente
    {
        [JsonProperty("name")]
        public string Nome { get; set; }

        [JsonProperty("email")]
        public string Email { get; set; }
    }
}
