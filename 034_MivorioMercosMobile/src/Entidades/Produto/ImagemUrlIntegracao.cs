/*
 * Links a product image by URL or by Base64 text, and each key is left out when null. With no
 * access modifier, the class is internal to its assembly.
 */
using Newtonsoft.Json;

namespace Mivorio.MercosMobile.Entidades.Produto
{
    class ImagemUrlIntegracao
    {
        [JsonProperty("produto_id", NullValueHandling = NullValueHandling.Ignore)]
        public long? CodigoPrduto { get; set; }

        [JsonProperty("ordem")]
        public long? Ordem { get; set; }

        [JsonProperty("imagem_url", NullValueHandling = NullValueHandling.Ignore)]
        public string Url { get; set; }

        [JsonProperty("imagem_base64", NullValueHandling = NullValueHandling.Ignore)]
        public string ImagemBase64 { get; set; }
    }
}
