/*
 * Deserializes the delete call's mensagem, status, data and success fields; with
 * NullValueHandling.Ignore, nulls are skipped, leaving DadosRetornoDeletar null and Success false.
 */
using Newtonsoft.Json;
using Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.Certificado;

namespace Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.NotaFiscal
{
    /// <summary>
    /// Result of deleting an invoice; "data" is absent on failure.
    /// </summary>
    public class DeletarNotaFiscalRetorno
    {
        [JsonProperty("mensagem")]
        public string Mensagem { get; set; }

        [JsonProperty("status")]
        public string Status { get; set; }

        /// <summary>
        /// DadosRetornoDeletar has no properties, so a data object becomes a bare instance; only
        /// its presence is kept.
        /// </summary>
        [JsonProperty("data", NullValueHandling = NullValueHandling.Ignore)]
        public DadosRetornoDeletar DadosRetornoDeletar { get; set; }

        [JsonProperty("success", NullValueHandling = NullValueHandling.Ignore)]
        public bool Success { get; set; }
    }
}
