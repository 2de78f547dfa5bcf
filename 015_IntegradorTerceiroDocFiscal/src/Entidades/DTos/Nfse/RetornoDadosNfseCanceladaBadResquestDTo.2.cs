using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    /// <summary>
    /// Identifies the invoice that a failed cancellation refers to.
    /// </summary>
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
