using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.NotaFiscal
{
    /// <summary>
    /// Result of issuing or searching an invoice; "data" is absent on failure.
    /// </summary>
    public class NotaFiscalEmissaoRetorno
    {
        [JsonProperty("mensagem")]
        public string Mensagem { get; set; }

        [JsonProperty("status")]
        public string Status { get; set; }

        [JsonProperty("data", NullValueHandling = NullValueHandling.Ignore)]
        public DadosNotaFiscal DadosNotaFiscal { get; set; }

        [JsonProperty("success", NullValueHandling = NullValueHandling.Ignore)]
        public bool Success { get; set; }
    }
}
