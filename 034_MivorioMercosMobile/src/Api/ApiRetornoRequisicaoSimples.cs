/*
 * Error body whose "erros" is one object with field and message, read when no "erros" array
 * appears.
 */
using Newtonsoft.Json;

namespace Mivorio.MercosMobile.Api
{
    public class ApiRetornoRequisicaoSimples
    {
        [JsonProperty(PropertyName = "mensagem")]
        public string Mensagem { get; set; }

        [JsonProperty(PropertyName = "erros")]
        public ApiRequisicaoErro Erros { get; set; }
    }
}
