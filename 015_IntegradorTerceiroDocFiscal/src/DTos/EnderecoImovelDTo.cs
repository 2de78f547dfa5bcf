/*
 * Address of the property in an ImovelDTo. It follows EnderecoIbsCbsDTo but has no city or country
 * code, only the city name, state and street fields, and under default settings each is written
 * even when null.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos
{
    public class EnderecoImovelDTo
    {
        [JsonProperty("cep")]
        public string Cep { get; set; }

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
