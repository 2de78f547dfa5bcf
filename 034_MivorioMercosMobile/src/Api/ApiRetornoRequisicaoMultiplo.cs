/*
 * Error body whose "erros" is a JSON array; only the first item's field and message are reported.
 */
using Newtonsoft.Json;

namespace Mivorio.MercosMobile.Api
{
    public class ApiRetornoRequisicaoMultiplo
    {
        [JsonProperty(PropertyName = "mensagem")]
        public string Mensagem { get; set; }

        [JsonProperty(PropertyName = "erros")]
        public ApiRequisicaoErro[] Erros { get; set; }
    }
}
