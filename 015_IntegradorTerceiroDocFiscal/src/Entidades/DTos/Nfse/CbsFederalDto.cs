/*
 * Federal CBS entry of ResumoDto, pairing a reduction percentage with the effective rate. Both are
 * always written as decimals.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class CbsFederalDto
    {
        [JsonProperty("percentualReducao")]
        public decimal PercentualReducao { get; set; }

        [JsonProperty("aliquotaEfetiva")]
        public decimal AliquotaEfetiva { get; set; }
    }
}
