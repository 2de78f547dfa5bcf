using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    /// <summary>
    /// Data is left as object because its shape varies.
    /// </summary>
    public class RetornoErroCancelamentoNfse
    {
        [JsonProperty("mensagem")]
        public string Mensagem { get; set; }

        [JsonProperty("data")]
        public object Data { get; set; }
    }
}
