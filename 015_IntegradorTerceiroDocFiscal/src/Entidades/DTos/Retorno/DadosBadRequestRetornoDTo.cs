/*
 * Field errors are kept as an object, so Newtonsoft fills them with a JToken of any shape.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Retorno
{
    public class DadosBadRequestRetornoDTo
    {
        [JsonProperty("fields")]
        public object Campos { get; set; }
    }
}
