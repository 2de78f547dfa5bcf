/*
 * Standard invoice reply: message binds to Mensagem, and data binds to Dados with the protocol
 * details.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class RetornoPadraoNfseDTo
    {
        [JsonProperty("message")]
        public string Mensagem { get; set; }

        [JsonProperty("data")]
        public DadosProtocoloNfseDTo Dados { get; set; }
    }
}
