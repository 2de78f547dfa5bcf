/*
 * Carries three deferral percentages (estadual, municipal and CBS) as decimals. Each is always
 * written and stays 0 unless set.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos
{
    public class DiferimentoDTo
    {
        [JsonProperty("percentualEstadual")]
        public decimal PercentualEstadual { get; set; }

        [JsonProperty("percentualMunicipal")]
        public decimal PercentualMunicipal { get; set; }

        [JsonProperty("percentualCBS")]
        public decimal PercentualCBS { get; set; }
    }
}
