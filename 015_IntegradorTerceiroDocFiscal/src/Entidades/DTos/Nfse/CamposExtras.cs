/*
 * Extra fields for a note, holding a list of addresses for email copies.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class CamposExtras
    {
        [JsonProperty("copiasEmail")]
        public string[] CopiasEmail { get; set; }

    }
}
