/*
 * Payment data for Nfse.Pagamentos. Each PagamentoNfse holds a condition, an installment count and
 * a list of ParcelaNfse entries. The CodigoPagamento fields are excluded from the JSON.
 */
using Newtonsoft.Json;
using Mivorio.Empresarial.IntegracaoNfse.Enums;
using System;
using System.Collections.Generic;

namespace Mivorio.Empresarial.IntegracaoNfse.Entidades.Emissao
{
    public class PagamentoNfse
    {
        [JsonIgnore]
        public int CodigoPagamento { get; set; }
        [JsonProperty("tipoCondicaoPagamento")]
        public string TipoCondicaoPagamento { get; set; }
        /// <summary>
        /// A stored count, not derived from Parcelas.Count; nothing here keeps the two equal.
        /// </summary>
        [JsonProperty("quantidadeParcelas")]
        public long QuantidadeParcelas { get; set; }
        [JsonProperty("parcelas")]
        public List<ParcelaNfse> Parcelas { get; set; }
    }
    /// <summary>
    /// One installment: its sequence number, due date and amount.
    /// </summary>
    public class ParcelaNfse
    {
        [JsonIgnore]
        public int CodigoPagamento { get; set; }
        [JsonProperty("numeroParcela")]
        public int NumeroParcela { get; set; }
        [JsonProperty("dataVencimento")]
        public DateTime DataVencimento { get; set; }
        [JsonProperty("valor")]
        public decimal Valor { get; set; }
    }
}
