/*
 * Maps the service's mensagem, status and success JSON fields; with NullValueHandling.Ignore a
 * null success is skipped, leaving Success false.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.Certificado
{
    /// <summary>
    /// Result of registering the certificate.
    /// </summary>
    public class CertificadoRetorno
    {
        [JsonProperty("mensagem")]
        public string Mensagem { get; set; }

        [JsonProperty("status")]
        public string Status { get; set; }

        [JsonProperty("success", NullValueHandling = NullValueHandling.Ignore)]
        public bool Success { get; set; }
    }
}
