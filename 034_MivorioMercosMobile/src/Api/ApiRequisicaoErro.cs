using Newtonsoft.Json;

namespace Mivorio.MercosMobile.Api
{
    /// <summary>
    /// Erros da API REST fornecida pelo fabricante do software.
    /// </summary>
    public class ApiRequisicaoErro
    {
        /// <summary>
        /// Maps the lowercase JSON key "campo" onto this property, and likewise "mensagem" below.
        /// </summary>
        [JsonProperty(PropertyName = "campo")]
        public string Campo { get; set; }

        [JsonProperty(PropertyName = "mensagem")]
        public string Mensagem { get; set; }
    }
}
