using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos.Nfse
{
    /// <summary>
    /// The caller supplies both rate and amount; neither is computed from the other here.
    /// </summary>
    public class CsllDTo
    {
        /// <summary>
        /// Alíquota do imposto
        /// </summary>
        [JsonProperty(propertyName: "aliquota")]
        public decimal Aliquota { get; set; }

        /// <summary>
        /// Valor do imposto
        /// </summary>
        [JsonProperty(propertyName: "valor")]
        public decimal Valor { get; set; }
    }
}
