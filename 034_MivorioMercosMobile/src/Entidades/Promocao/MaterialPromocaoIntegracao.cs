/*
 * JSON shape for one product in a promotion: the remote product id and its discount.
 */
using Newtonsoft.Json;

namespace Mivorio.MercosMobile.Entidades.Promocao
{
    public class MaterialPromocaoIntegracao
    {
        [JsonProperty(PropertyName = "produto_id")]
        public long CodigoProduto { get; set; }

        [JsonProperty(PropertyName = "desconto")]
        public decimal Desconto { get; set; }
    }
}
