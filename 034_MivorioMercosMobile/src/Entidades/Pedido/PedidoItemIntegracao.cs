/*
 * One line of an order as exchanged in JSON: product ids, price table, quantity, table and net
 * prices, taxes and subtotal, plus three discount lists. Seller discounts are plain decimals,
 * while promotion and policy discounts pair each amount with its rule id through
 * DescontoPromocaoPolitica.
 */
using Newtonsoft.Json;
using System.Collections.Generic;

namespace Mivorio.MercosMobile.Entidades.Pedido
{
    public class PedidoItemIntegracao
    {
        [JsonProperty(PropertyName = "id")]
        public int Codigo { get; set; }

        /// <summary>
        /// The product has two keys: the numeric id and the product's own code as text.
        /// </summary>
        [JsonProperty(PropertyName = "produto_id")]
        public int CodigoMaterialId { get; set; }

        [JsonProperty(PropertyName = "produto_codigo")]
        public string CodigoMaterial { get; set; }

        [JsonProperty(PropertyName = "produto_nome")]
        public string DescricaoMaterial { get; set; }

        [JsonProperty(PropertyName = "tabela_preco_id")]
        public int CodigoTabelaPreco { get; set; }

        [JsonProperty(PropertyName = "quantidade")]
        public decimal Quantidade { get; set; }

        [JsonProperty(PropertyName = "preco_tabela")]
        public decimal ValorTabelaPreco { get; set; }

        [JsonProperty(PropertyName = "preco_liquido")]
        public decimal ValorPrecoLiquido { get; set; }

        /// <summary>
        /// This is the currency rate; like the other non-nullable decimals, it reads as 0 when its
        /// key is absent.
        /// </summary>
        [JsonProperty(PropertyName = "cotacao_moeda")]
        public decimal ValorCotacaoMoeda { get; set; }

        /// <summary>
        /// The collections have no initializer and stay null when their key is missing.
        /// </summary>
        [JsonProperty(PropertyName = "descontos_do_vendedor")]
        public List<decimal> DescontosVendedor { get; set; }

        [JsonProperty(PropertyName = "descontos_de_promocoes")]
        public List<DescontoPromocaoPolitica> DescontosPromocoes { get; set; }

        [JsonProperty(PropertyName = "descontos_de_politicas")]
        public List<DescontoPromocaoPolitica> DescontosPoliticas { get; set; }

        [JsonProperty(PropertyName = "observacoes")]
        public string Observacoes { get; set; }

        [JsonProperty(PropertyName = "excluido")]
        public bool Excluido { get; set; }

        [JsonProperty(PropertyName = "ipi")]
        public decimal ValorIPI { get; set; }

        /// <summary>
        /// The IPI kind is held as text and paired with the ValorIPI amount.
        /// </summary>
        [JsonProperty(PropertyName = "tipo_ipi")]
        public string TipoIpi { get; set; }

        [JsonProperty(PropertyName = "st")]
        public decimal ValorIcmsSt { get; set; }

        [JsonProperty(PropertyName = "subtotal")]
        public decimal ValorSubTotal { get; set; }
    }
}
