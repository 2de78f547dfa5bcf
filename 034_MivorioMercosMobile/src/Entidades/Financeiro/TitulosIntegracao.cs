/*
 * Maps a receivable title with due and payment dates, document number, amount, installment number
 * and a PDF reference.
 */
using Newtonsoft.Json;

namespace Mivorio.MercosMobile.Entidades.Financeiro
{
    public class TitulosIntegracao
    {
        /// <summary>
        /// Null id and client id are omitted, so these keys appear only when set.
        /// </summary>
        [JsonProperty(PropertyName = "id", NullValueHandling = NullValueHandling.Ignore)]
        public long? CodigoId { get; set; }

        [JsonProperty(PropertyName = "cliente_id", NullValueHandling = NullValueHandling.Ignore)]
        public long? CodigoCliente { get; set; }

        [JsonProperty(PropertyName = "data_vencimento")]
        public string DataVencimento { get; set; }

        /// <summary>
        /// data_pagamento is sent only when a payment date string is set.
        /// </summary>
        [JsonProperty(PropertyName = "data_pagamento", NullValueHandling = NullValueHandling.Ignore)]
        public string DataPagamento { get; set; }

        [JsonProperty(PropertyName = "numero_documento")]
        public string NumeroDocumento { get; set; }

        [JsonProperty(PropertyName = "observacao")]
        public string Observacao { get; set; }

        [JsonProperty(PropertyName = "valor")]
        public decimal Valor { get; set; }

        /// <summary>
        /// The int can never be null, so numero_parcela is always written, as 0 when unset.
        /// </summary>
        [JsonProperty(PropertyName = "numero_parcela", NullValueHandling = NullValueHandling.Ignore)]
        public int NumeroParcela { get; set; }

        [JsonProperty(PropertyName = "arquivo_pdf")]
        public string PdfBoleto { get; set; }

        [JsonProperty(PropertyName = "excluido")]
        public bool Excluido { get; set; }
    }
}
