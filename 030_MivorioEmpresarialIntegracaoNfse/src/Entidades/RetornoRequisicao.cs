/*
 * Envelope for successful responses. Dados carries the "data" payload deserialized as T.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoNfse.Entidades
{
    public class RetornoRequisicao<T>
    {
        [JsonProperty("success")]
        public bool Sucesso { get; set; }
        [JsonProperty("data")]
        public T Dados { get; set; }
    }
}
