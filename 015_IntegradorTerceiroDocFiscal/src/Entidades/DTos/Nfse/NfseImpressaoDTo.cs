/*
 * Custom print fields typed as object, so whatever shape is assigned gets serialized as is.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class NfseImpressaoDTo
    {
        [JsonProperty("camposCustomizados")]
        public object CamposCustomizados { get; set; }
    }
}
