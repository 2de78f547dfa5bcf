/*
 * Error with a message and field-level details under the "data" key.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Retorno
{
    public class ErroRetornoDTo
    {
        [JsonProperty("message")]
        public string Mensagem { get; set; }

        [JsonProperty("data")]
        public DadosBadRequestRetornoDTo Data { get; set; }
    }
}
