/*
 * One instalment of a payment, with number, amount and due date all held as strings.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.TalsaRo.Entidades.NotaFiscalServico
{
    public class Parcela
    {
        /// <summary>
        /// JsonIgnore keeps this int out of both serialized and parsed JSON.
        /// </summary>
        [JsonIgnore]
        public int NumeroTipoPagamento { get; set; }

        [JsonProperty("NumeroParcela")]
        public string NumeroParcela { get; set; }

        [JsonProperty("ValorParcela")]
        public string ValorParcela { get; set; }

        [JsonProperty("DataVencimento")]
        public string DataVencimento { get; set; }
    }
}
