/*
 * Holds a JSON error body with no "campo" key; its message reports the first inner list of Erros
 * joined by commas, prefixed by Url when set.
 */
using Newtonsoft.Json;
using System.Collections.Generic;

namespace Mivorio.MercosMobile.Api
{
    public class ApiRetornoRequisicaoAvisos
    {
        [JsonProperty(PropertyName = "mensagem")]
        public string Mensagem { get; set; }

        [JsonProperty(PropertyName = "erros")]
        public List<List<string>> Erros { get; set; }

        [JsonProperty(PropertyName = "url")]
        public string Url { get; set; }
    }
}
