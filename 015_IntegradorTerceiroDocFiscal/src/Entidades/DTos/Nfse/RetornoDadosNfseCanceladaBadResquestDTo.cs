/*
 * Data part of a rejected cancellation: the invoice id, the integration id and the status, each
 * bound to a lowercase key.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class RetornoDadosNfseCanceladaBadResquestDTo
    {
        [JsonProperty("id")]
        public string Id { get; set; }

        [JsonProperty("idIntegracao")]
        public string IdIntegracao { get; set; }

        [JsonProperty("status")]
        public string Status { get; set; }
    }
}
