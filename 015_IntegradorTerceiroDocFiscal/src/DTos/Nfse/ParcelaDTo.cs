using Newtonsoft.Json;
using System;

namespace IntegradorTerceiroDocFiscal.DTos.Nfse
{
    /// <summary>
    /// DataVencimento is a non-nullable DateTime, so an unset date goes out as DateTime.MinValue.
    /// By default Newtonsoft writes dates in ISO 8601. TipoPagamento and Numero go out as 0 when
    /// unset.
    /// </summary>
    public class ParcelaDTo
    {
        /// <summary>
        /// Tabela: TIPO DE PAGAMENTO
        /// https://app.tecnoperformance.com.br/suporte/base-de-conhecimento/codigos-utilizados-na-api-tecnospeed
        /// </summary>
        [JsonProperty("tipoPagamento")]
        public long TipoPagamento { get; set; }

        /// <summary>
        /// Número da parcela
        /// </summary>
        [JsonProperty("numero")]
        public long Numero { get; set; }

        /// <summary>
        /// Data de vencimento da parcela
        /// </summary>
        [JsonProperty("dataVencimento")]
        public DateTime DataVencimento { get; set; }

        /// <summary>
        /// Valor da parcela
        /// </summary>
        [JsonProperty("valor")]
        public decimal Valor { get; set; }
    }
}
