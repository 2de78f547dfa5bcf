using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.Empresa
{
    /// <summary>
    /// Result of registering, fetching or updating the company.
    /// </summary>
    public class EmpresaRetorno
    {
        [JsonProperty("mensagem")]
        public string Mensagem { get; set; }

        [JsonProperty("status")]
        public string Status { get; set; }

        [JsonProperty("success", NullValueHandling = NullValueHandling.Ignore)]
        public bool Success { get; set; }
    }
}
