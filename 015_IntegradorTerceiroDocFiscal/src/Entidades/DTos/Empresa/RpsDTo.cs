/*
 * RPS settings: a batch number, an array of number and series pairs, and a flag for automatic
 * numbering.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Empresa
{
    public class RpsDTo
    {
        [JsonProperty("lote")]
        public long Lote { get; set; }

        [JsonProperty("numeracao")]
        public RpsNumeracaoDTo[] Numeracao { get; set; }

        [JsonProperty("numeracaoAutomatica")]
        public bool NumeracaoAutomatica { get; set; }
    }
}
