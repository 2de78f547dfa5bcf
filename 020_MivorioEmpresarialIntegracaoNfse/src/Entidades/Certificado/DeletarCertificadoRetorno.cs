/*
 * Response shape for certificate deletion, mapping the JSON fields mensagem, status, data and
 * success.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.Certificado
{
    public class DeletarCertificadoRetorno
    {
        [JsonProperty("mensagem")]
        public string Mensagem { get; set; }

        [JsonProperty("status")]
        public string Status { get; set; }

        [JsonProperty("data", NullValueHandling = NullValueHandling.Ignore)]
        public DadosRetornoDeletar DadosRetornoDeletar { get; set; }

        /// <summary>
        /// Ignoring null means a JSON null for success leaves the bool at false instead of failing.
        /// </summary>
        [JsonProperty("success", NullValueHandling = NullValueHandling.Ignore)]
        public bool Success { get; set; }

        public DeletarCertificadoRetorno()
        {
        }
    }
}
