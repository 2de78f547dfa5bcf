using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    /// <summary>
    /// Uses the key "message", unlike the "mensagem" key of the other error blocks.
    /// </summary>
    public class RetornoErroNfseCanceladaBadResquestDTo
    {
        [JsonProperty("message")]
        public string Mensagem { get; set; }

        [JsonProperty("data")]
        public RetornoDadosNfseCanceladaBadResquestDTo Dados { get; set; }
    }
}
