/*
 * Outer wrapper of a rejected cancellation; the error sits under the error key.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class RetornoNfseCanceladaBadResquestDTo
    {
        [JsonProperty("error")]
        public RetornoErroNfseCanceladaBadResquestDTo Erro { get; set; }
    }
}
