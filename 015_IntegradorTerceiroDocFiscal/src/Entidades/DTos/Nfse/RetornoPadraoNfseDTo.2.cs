using IntegradorTerceiroDocFiscal.DTos.Nfse;
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    /// <summary>
    /// Standard invoice reply, a message plus protocol data.
    /// </summary>
    public class RetornoPadraoNfseDTo
    {
        [JsonProperty("message")]
        public string Mensagem { get; set; }

        [JsonProperty("data")]
        public DadosProtocoloNfseDTo Dados { get; set; }
    }
}
