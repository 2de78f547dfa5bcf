/*
 * Address block for the IBS/CBS recipient. City, postal and country codes are kept as strings, so
 * whatever text the source holds reaches the JSON unchanged.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos
{
    public class EnderecoIbsCbsDTo
    {
        /// <summary>
        /// Unlike FiscalDTo.CodigoCidade, this code is a string, so it is written as a JSON string.
        /// </summary>
        [JsonProperty("codigoCidade")]
        public string CodigoCidade { get; set; }
        [JsonProperty("cep")]
        public string Cep { get; set; }
        [JsonProperty("codigoPais")]
        public string CodigoPais { get; set; }
        [JsonProperty("descricaoCidade")]
        public string DescricaoCidade { get; set; }
        [JsonProperty("estado")]
        public string Estado { get; set; }
        [JsonProperty("logradouro")]
        public string Logradouro { get; set; }
        [JsonProperty("numero")]
        public string Numero { get; set; }
        [JsonProperty("complemento")]
        public string Complemento { get; set; }
        [JsonProperty("bairro")]
        public string Bairro { get; set; }
    }
}
