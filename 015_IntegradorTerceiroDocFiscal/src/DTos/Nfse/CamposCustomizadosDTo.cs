using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos.Nfse
{
    /// <summary>
    /// The field is a long, so by default an unset value is sent as 0 rather than omitted.
    /// </summary>
    public class CamposCustomizadosDTo
    {
        /// <summary>
        /// Inscrição municipal do tomador
        /// </summary>
        [JsonProperty("inscricaoMunicipalTomador")]
        public long InscricaoMunicipalTomador { get; set; }
    }
}
