/*
 * Print job description whose properties map to the JSON keys type, size_v, size_h, format and
 * content.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoStone.Entidades.Pedido
{
    public class ImpressaoNFCe
    {
        [JsonProperty("type")]
        public string Tipo { get; set; }

        /// <summary>
        /// Both sizes are ints, so each serializes as 0 when not set.
        /// </summary>
        [JsonProperty("size_v")]
        public int TamanhoVertical { get; set; }

        [JsonProperty("size_h")]
        public int TamanhoHorizontal { get; set; }

        [JsonProperty("format")]
        public string Formato { get; set; }

        [JsonProperty("content")]
        public string Conteudo { get; set; }
    }
}
