using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos.Nfse
{
    public class ObraDTo
    {
        /// <summary>
        ///  Art obra
        /// </summary>
        [JsonProperty("art")]
        public string Art { get; set; }

        /// <summary>
        /// Código da obra
        /// </summary>
        [JsonProperty("codigo")]
        public string Codigo { get; set; }

        /// <summary>
        /// CEI da obra
        /// </summary>
        [JsonProperty("cei")]
        public string Cei { get; set; }

        /// <summary>
        /// Reuses EnderecoDTo, so the same limits apply: the CEP and number must be numeric and
        /// lose leading zeros.
        /// </summary>
        [JsonProperty("endereco")]
        public EnderecoDTo Endereco { get; set; }
    }
}
