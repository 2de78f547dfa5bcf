/*
 * References a fiscal document by city and number. CodigoCidade is an int, so it serializes as a
 * JSON number and defaults to 0.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos
{
    public class FiscalDTo
    {
        [JsonProperty("codigoCidade")]
        public int CodigoCidade { get; set; }

        [JsonProperty("numero")]
        public string Numero { get; set; }

        [JsonProperty("descricao")]
        public string Descricao { get; set; }
    }
}
