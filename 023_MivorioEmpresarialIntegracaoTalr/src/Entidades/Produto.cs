/*
 * Maps one product line to JSON: its code, quantity and total value.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Entidades
{
    public class Produto
    {
        [JsonProperty(PropertyName = "codigoProduto")]
        public int CodigoProduto;

        /// <summary>
        /// A decimal, so fractional quantities are kept.
        /// </summary>
        [JsonProperty(PropertyName = "quantidade")]
        public decimal Quantidade;

        [JsonProperty(PropertyName = "valorTotal")]
        public decimal ValorTotal;
    }
}
