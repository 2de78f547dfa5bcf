using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Empresa
{
    /// <summary>
    /// One series and its current number.
    /// </summary>
    public class RpsNumeracaoDTo
    {
        [JsonProperty("numero")]
        public long Numero { get; set; }

        [JsonProperty("serie")]
        public string Serie { get; set; }
    }

}
