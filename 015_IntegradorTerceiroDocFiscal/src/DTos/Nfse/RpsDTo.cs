/*
 * Carries the RPS issue data of a note as JSON. The three dates are plain strings, so their format
 * passes through unchecked.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos.Nfse
{
    public class RpsDTo
    {
        [JsonProperty("dataEmissao")]
        public string DataEmissao { get; set; }

        [JsonProperty("competencia")]
        public string Competencia { get; set; }

        [JsonProperty("dataVencimento")]
        public string DataVencimento { get; set; }

        [JsonProperty("serie")]
        public string Serie { get; set; }

        /// <summary>
        /// Numero and Lote are long, so a missing key reads as 0.
        /// </summary>
        [JsonProperty("numero")]
        public long Numero { get; set; }

        [JsonProperty("lote")]
        public long Lote { get; set; }
    }
}
