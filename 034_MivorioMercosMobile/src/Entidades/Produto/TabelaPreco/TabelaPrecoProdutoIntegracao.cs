/*
 * Price of one product in one price table, linked by table and product ids. A null id or Excluido
 * is left out on write.
 */
using Newtonsoft.Json;

namespace Mivorio.MercosMobile.Entidades.Produto.TabelaPreco
{
    public class TabelaPrecoProdutoIntegracao
    {
        [JsonProperty("id", NullValueHandling = NullValueHandling.Ignore)]
        public long? CodigoId { get; set; }

        /// <summary>
        /// The price has no Ignore, so a null follows the serializer settings.
        /// </summary>
        [JsonProperty("preco")]
        public decimal? Preco { get; set; }

        [JsonProperty("tabela_id")]
        public long CodigoTabelaId { get; set; }

        [JsonProperty("produto_id")]
        public long CodigoMaterialId { get; set; }

        [JsonProperty("excluido", NullValueHandling = NullValueHandling.Ignore)]
        public bool? Excluido { get; set; }
    }
}
