/*
 * Tax classification for the operation: a top-level Cst and Cct, a nested regular pair, and the
 * deferral percentages.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos
{
    public class TributacaoDTo
    {
        [JsonProperty("cst")]
        public string Cst { get; set; }

        [JsonProperty("cct")]
        public string Cct { get; set; }

        /// <summary>
        /// This nullable int has no Ignore, so under default settings an absent code is written as
        /// null rather than 0.
        /// </summary>
        [JsonProperty("codigoCreditoPresumido")]
        public int? CodigoCreditoPresumido { get; set; }

        [JsonProperty("regular")]
        public TributacaoRegularDTo TributacaoRegular { get; set; }

        [JsonProperty("diferimento")]
        public DiferimentoDTo Diferimento { get; set; }
    }
}
