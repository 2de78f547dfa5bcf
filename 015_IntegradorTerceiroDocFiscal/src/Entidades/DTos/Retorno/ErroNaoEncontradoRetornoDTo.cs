/*
 * Error body with a message and untyped data under the "data" key.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Retorno
{
    public class ErroNaoEncontradoRetornoDTo
    {
        [JsonProperty("message")]
        public string Message { get; set; }

        [JsonProperty("data")]
        public object Data { get; set; }
    }
}
