/*
 * Reference to a non-fiscal document, given only by number and free-text description.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos
{
    public class NaoFiscalDTo
    {
        [JsonProperty("numero")]
        public string Numero { get; set; }
        [JsonProperty("descricao")]
        public string Descricao { get; set; }
    }
}
