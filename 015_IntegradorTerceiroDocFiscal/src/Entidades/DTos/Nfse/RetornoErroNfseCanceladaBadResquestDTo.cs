/*
 * Cancellation rejection error: the English message key maps to Mensagem, and data maps to Dados.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class RetornoErroNfseCanceladaBadResquestDTo
    {
        [JsonProperty("message")]
        public string Mensagem { get; set; }

        [JsonProperty("data")]
        public RetornoDadosNfseCanceladaBadResquestDTo Dados { get; set; }
    }
}
