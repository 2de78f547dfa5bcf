using Newtonsoft.Json;
using Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.NotaFiscal.Enum;

namespace Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.NotaFiscal
{
    /// <summary>
    /// The "data" of an invoice result. Id is the service's invoice id (codigoLancamento of the
    /// update, delete, search, issue and cancel calls).
    /// </summary>
    public class DadosNotaFiscal
    {
        [JsonProperty("id")]
        public int Id { get; set; }

        [JsonProperty("numero_rps")]
        public string NumeroRps { get; set; }

        [JsonProperty("valor_servicos")]
        public decimal ValorServicos { get; set; }

        [JsonProperty("status")]
        public StatusRetorno Status { get; set; }

        [JsonProperty("numero_nfse", NullValueHandling = NullValueHandling.Ignore)]
        public string NumeroNfse { get; set; }
    }
}
