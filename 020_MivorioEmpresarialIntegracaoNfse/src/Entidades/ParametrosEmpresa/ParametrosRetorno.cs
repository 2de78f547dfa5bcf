/*
 * Deserializes the parameter-save result's mensagem, status and success; with
 * NullValueHandling.Ignore a null success is skipped, so Success keeps its false default.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.ParametrosEmpresa
{
    /// <summary>
    /// Result of saving the company's NFS-e parameters.
    /// </summary>
    public class ParametrosRetorno
    {
        [JsonProperty("mensagem")]
        public string Mensagem { get; set; }

        [JsonProperty("status")]
        public string Status { get; set; }

        [JsonProperty("success", NullValueHandling = NullValueHandling.Ignore)]
        public bool Success { get; set; }
    }
}
