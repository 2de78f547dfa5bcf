/*
 * Pairs the sent record ("new") with the stored one ("current") in a conflict reply.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Retorno
{
    public class DadosRetornoConflitoDTo
    {
        [JsonProperty("new")]
        public DadoEnviadoRetornoConflitoDTo New { get; set; }

        [JsonProperty("current")]
        public DadoAtualRetornoConflitoDTo Current { get; set; }
    }
}
