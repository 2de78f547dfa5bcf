/*
 * Cancellation data made of a code and a free-text reason, both strings.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class CancelamentoDTo
    {
        [JsonProperty("codigo")]
        public string Codigo { get; set; }
        [JsonProperty("motivo")]
        public string Motivo { get; set; }
    }
}
