/*
 * Cancellation reply with a message, protocol data under the "data" key and an error object under
 * the "error" key.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class RetornoCancelamentoNfse
    {
        [JsonProperty("mensagem")]
        public string Mensagem { get; set; }

        [JsonProperty("data")]
        public DadosProtocoloNfseDTo Dados { get; set; }

        [JsonProperty("error")]
        public RetornoErroCancelamentoNfse Error { get; set; }
    }
}
