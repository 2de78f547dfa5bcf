/*
 * Not-found reply that wraps ErroNaoEncontradoRetornoDTo under the "error" key.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Retorno
{
   public class RetornoNaoEncontradoDTo
    {
        [JsonProperty("error")]
        public ErroNaoEncontradoRetornoDTo Error { get; set; }
    }
}
