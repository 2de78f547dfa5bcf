using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    /// <summary>
    /// Outer wrapper of a failed cancellation reply.
    /// </summary>
    public class RetornoNfseCanceladaBadResquestDTo
    {
        [JsonProperty("error")]
        public RetornoErroNfseCanceladaBadResquestDTo Erro { get; set; }
    }
}
