/*
 * Product category in JSON, linked to a parent through categoria_pai_id. The nullable id, parent
 * id and last-change time are left out on write when null, so a category without a parent sends no
 * parent key.
 */
using Newtonsoft.Json;
using System;

namespace Mivorio.MercosMobile.Entidades.Produto
{
    public class CategoriaIntegracao
    {
        [JsonProperty("id", NullValueHandling = NullValueHandling.Ignore)]
        public long? CodigoId { get; set; }

        [JsonProperty("nome")]
        public string Nome { get; set; }

        [JsonProperty("categoria_pai_id", NullValueHandling = NullValueHandling.Ignore)]
        public long? CodigoCategoriaPai { get; set; }

        [JsonProperty("excluido")]
        public bool Excluido { get; set; }

        [JsonProperty("ultima_alteracao", NullValueHandling = NullValueHandling.Ignore)]
        public DateTime? DataUltimaAlteracao { get; set; }
    }
}
