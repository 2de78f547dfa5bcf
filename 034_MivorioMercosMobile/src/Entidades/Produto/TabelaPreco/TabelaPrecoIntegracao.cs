/*
 * Price table in JSON with a type and an optional markup and discount. The id, markup and discount
 * are left out on write when null.
 */
using Newtonsoft.Json;

namespace Mivorio.MercosMobile.Entidades.Produto.TabelaPreco
{
    public class TabelaPrecoIntegracao
    {
        [JsonProperty("id", NullValueHandling = NullValueHandling.Ignore)]
        public long? CodigoId { get; set; }

        [JsonProperty("nome")]
        public string Nome { get; set; }

        [JsonProperty("tipo")]
        public string Tipo { get; set; }

        [JsonProperty("acrescimo", NullValueHandling = NullValueHandling.Ignore)]
        public decimal? Acrescimo { get; set; }

        [JsonProperty("desconto", NullValueHandling = NullValueHandling.Ignore)]
        public decimal? Desconto { get; set; }
        
        /// <summary>
        /// This is nullable but has no Ignore, so a null here follows the serializer settings.
        /// </summary>
        [JsonProperty("excluido")]
        public bool? Excluido { get; set; }
    }
}
