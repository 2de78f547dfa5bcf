/*
 * Second Cst and Cct pair, nested under regular in TributacaoDTo.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos
{
    public class TributacaoRegularDTo
    {
        [JsonProperty("cst")]
        public string Cst { get; set; }

        [JsonProperty("cct")]
        public string Cct { get; set; }
    }
}
