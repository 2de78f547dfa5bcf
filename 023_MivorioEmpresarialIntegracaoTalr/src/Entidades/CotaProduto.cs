/*
 * Holds a product code and a decimal quantity, which Newtonsoft.Json writes under the keys
 * codigoProduto and quantidade.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Entidades
{
    #region Request Models

    public class CotaProduto
    {
        [JsonProperty(PropertyName = "codigoProduto")]
        public int CodigoProduto;

        [JsonProperty(PropertyName = "quantidade")]
        public decimal Quantidade;
    }
    #endregion
}
