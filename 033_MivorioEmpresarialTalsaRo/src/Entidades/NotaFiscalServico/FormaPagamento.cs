/*
 * Payment method for an invoice with its list of instalments; the payment type is a string here.
 */
using Newtonsoft.Json;
using System.Collections.Generic;

namespace Mivorio.Empresarial.TalsaRo.Entidades.NotaFiscalServico
{
    public class FormaPagamento
    {
        [JsonProperty("NumeroTipoPagamento")]
        public string NumeroTipoPagamento { get; set; }

        [JsonProperty("Parcelas")]
        public List<Parcela> Parcelas { get; set; }
    }
}
