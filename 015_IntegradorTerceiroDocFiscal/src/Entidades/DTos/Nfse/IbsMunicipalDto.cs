/*
 * Municipal IBS entry of ResumoDto, with the same two decimal fields as IbsEstadualDto and
 * CbsFederalDto.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class IbsMunicipalDto
    {
        [JsonProperty("percentualReducao")]
        public decimal PercentualReducao { get; set; }

        [JsonProperty("aliquotaEfetiva")]
        public decimal AliquotaEfetiva { get; set; }
    }
}
