/*
 * Conflict error with a message and, under "data", the typed new and current records.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Retorno
{
    public class ErroRetornoConflitoDTo
    {
        [JsonProperty("message")]
        public string Message { get; set; }

        [JsonProperty("data")]
        public DadosRetornoConflitoDTo Data { get; set; }
    }
}
