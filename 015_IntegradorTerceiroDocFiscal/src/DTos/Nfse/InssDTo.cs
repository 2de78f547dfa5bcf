using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos.Nfse
{
    /// <summary>
    /// The caller supplies both rate and amount. Decimal keeps exact cents.
    /// </summary>
    public class InssDTo
    {
        /// <summary>
        /// Alíquota do imposto
        /// </summary>
        [JsonProperty("aliquota")]
        public decimal Aliquota { get; set; }

        /// <summary>
        /// Valor do imposto
        /// </summary>
        [JsonProperty("valor")]
        public decimal Valor { get; set; }
    }
}
