/*
 * Invoicing record for an order: the order id, invoiced amount, invoice number and notes.
 */
using Newtonsoft.Json;

namespace Mivorio.MercosMobile.Entidades.Pedido
{
    public class FaturamentoPedidoIntegracao
    {
        [JsonProperty(PropertyName = "pedido_id")]
        public long CodigoPedido { get; set; }

        [JsonProperty(PropertyName = "valor_faturado")]
        public decimal ValorPedidoFaturado { get; set; }

        /// <summary>
        /// The invoicing date travels as a string, so its format is set by whoever fills it, not by
        /// the serializer.
        /// </summary>
        [JsonProperty(PropertyName = "data_faturamento")]
        public string DataFaturamentoPedido { get; set; }

        [JsonProperty(PropertyName = "numero_nf")]
        public string NumeroNotaFiscalVinculadoPedido { get; set; }

        [JsonProperty(PropertyName = "informacoes_adicionais")]
        public string InformacoesAdicionais { get; set; }
    }
}
