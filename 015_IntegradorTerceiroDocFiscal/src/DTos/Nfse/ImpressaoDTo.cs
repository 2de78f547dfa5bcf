/*
 * Nests the custom-field object under the JSON key "camposCustomizados" when serialized.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos.Nfse
{
    public class ImpressaoDTo
    {
        [JsonProperty("camposCustomizados")]
        public CamposCustomizadosDTo CamposCustomizados { get; set; }
    }
}
