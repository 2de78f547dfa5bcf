/*
 * Phone number for JSON, with the area code kept apart from the number.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos.Nfse
{
    public class TelefoneDTo
    {
        [JsonProperty("numero")]
        public string Numero { get; set; }

        [JsonProperty("ddd")]
        public string Ddd { get; set; }
    }
}
