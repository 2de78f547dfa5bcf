/*
 * One numbering entry in RpsDTo's array, pairing a numeric numero with a text serie.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Empresa
{
    public class RpsNumeracaoDTo
    {
        [JsonProperty("numero")]
        public long Numero { get; set; }

        [JsonProperty("serie")]
        public string Serie { get; set; }
    }
}
