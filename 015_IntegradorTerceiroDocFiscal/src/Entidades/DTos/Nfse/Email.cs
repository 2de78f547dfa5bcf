/*
 * Holds one flag on whether email is sent.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class Email
    {
        [JsonProperty("envio")]
        public bool Envio { get; set; }
    }
}
