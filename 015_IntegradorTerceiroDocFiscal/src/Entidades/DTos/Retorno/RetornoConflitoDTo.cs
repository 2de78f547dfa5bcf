/*
 * Conflict reply that wraps ErroRetornoConflitoDTo under the "error" key.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Retorno
{
    public class RetornoConflitoDTo
    {
        [JsonProperty("error")]
        public ErroRetornoConflitoDTo Error { get; set; }
    }
}
