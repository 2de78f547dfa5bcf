/*
 * Summary sent as resumo in ValoresDto. It holds one reduction-and-effective-rate entry each for
 * municipal IBS, estadual IBS and federal CBS, plus the TotalizadorDto.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class ResumoDto
    {
        [JsonProperty("ibsMunicipal")]
        public IbsMunicipalDto IbsMunicipal { get; set; }

        [JsonProperty("ibsEstadual")]
        public IbsEstadualDto IbsEstadual { get; set; }

        [JsonProperty("cbsFederal")]
        public CbsFederalDto CbsFederal { get; set; }

        [JsonProperty("totalizador")]
        public TotalizadorDto Totalizador { get; set; }
    }
}
