/*
 * Typed result of EnviarPedido: order id, code, amount, currency, closed flag, status, and
 * creation and update times read from the JSON response.
 */
using Newtonsoft.Json;
using System;

namespace Mivorio.Empresarial.IntegracaoStone.Entidades.Pedido
{
    public class RetornoPedido
    {
        [JsonProperty("id")]
        public string Id { get; set; }

        [JsonProperty("code")]
        public string Codigo { get; set; }

        [JsonProperty("amount")]
        public long Resultado { get; set; }

        [JsonProperty("currency")]
        public string Moeda { get; set; }

        [JsonProperty("closed")]
        public bool Fechado { get; set; }

        [JsonProperty("status")]
        public string Status { get; set; }

        /// <summary>
        /// Newtonsoft parses the timestamp text into a DateTime; a missing field leaves
        /// DateTime.MinValue.
        /// </summary>
        [JsonProperty("created_at")]
        public DateTime DataCriacao { get; set; }

        [JsonProperty("updated_at")]
        public DateTime DataAtualizacao { get; set; }
    }
}
