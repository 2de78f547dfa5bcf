/*
 * Address of the service taker for JSON. Every field is held as a string, including the CEP and
 * the city and country codes.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Tomador
{
    public class EnderecoTomadorDTo
    {
        [JsonProperty("bairro")]
        public string Bairro { get; set; }

        /// <summary>
        /// Keeping the CEP as a string preserves leading zeros and formatting as sent.
        /// </summary>
        [JsonProperty("cep")]
        public string Cep { get; set; }

        /// <summary>
        /// City and country each have both a code and a description, and nothing here keeps each
        /// pair in sync.
        /// </summary>
        [JsonProperty("codigoCidade")]
        public string CodigoCidade { get; set; }

        [JsonProperty("estado")]
        public string Estado { get; set; }

        [JsonProperty("logradouro")]
        public string Logradouro { get; set; }

        [JsonProperty("numero")]
        public string Numero { get; set; }

        [JsonProperty("tipoLogradouro")]
        public string TipoLogradouro { get; set; }

        [JsonProperty("codigoPais")]
        public string CodigoPais { get; set; }

        [JsonProperty("complemento")]
        public string Complemento { get; set; }

        [JsonProperty("descricaoCidade")]
        public string DescricaoCidade { get; set; }

        [JsonProperty("descricaoPais")]
        public string DescricaoPais { get; set; }

        [JsonProperty("tipoBairro")]
        public string TipoBairro { get; set; }
    }
}
