/*
 * Groups the combined IBS and CBS value with the IBS, CBS, regular and government-purchase
 * breakdowns.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class TotalizadorDto
    {
        /// <summary>
        /// This is the only member without JsonProperty, so its key is whatever the contract
        /// resolver derives from ValorIbsCbs.
        /// </summary>
        public decimal ValorIbsCbs { get; set; }

        [JsonProperty("ibs")]
        public IbsDto Ibs { get; set; }

        [JsonProperty("cbs")]
        public CbsDto Cbs { get; set; }

        [JsonProperty("regular")]
        public RegularDto Regular { get; set; }

        [JsonProperty("compraGovernamental")]
        public CompraGovernamentalDto CompraGovernamental { get; set; }
    }
}
