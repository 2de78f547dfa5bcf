/*
 * Error reply holding a single error object under the "error" key.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Retorno
{
    public class BadRequestRetornoDTo
    {
        [JsonProperty("error")]
        public ErroRetornoDTo Erro { get; set; }
    }
}
