using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class RetornoErroCancelamentoNfse
    {
        [JsonProperty("mensagem")]
        public string Mensagem { get; set; }

        /// <summary>
        /// Typed as object, so Newtonsoft leaves it as a JObject, JArray or primitive, and callers
        /// must inspect it. It is left as object because its shape varies.
        /// </summary>
        [JsonProperty("data")]
        public object Data { get; set; }
    }
}
