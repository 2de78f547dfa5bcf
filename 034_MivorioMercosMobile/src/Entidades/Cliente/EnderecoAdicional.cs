/*
 * Maps an extra client address with zip code, street, number, complement, district, city and
 * state. Every field is omitted from the JSON when null, so a partly filled address sends only the
 * keys that have values; an empty string is not the default and is still written.
 */
using Newtonsoft.Json;

namespace Mivorio.MercosMobile.Entidades.Cliente
{
    public class EnderecoAdicional
    {
        [JsonProperty("cep", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public string Cep { get; set; }

        [JsonProperty("endereco", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public string Endereco { get; set; }

        [JsonProperty("numero", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public string Numero { get; set; }

        [JsonProperty("complemento", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public string Complemento { get; set; }

        [JsonProperty("bairro", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public string Bairro { get; set; }

        [JsonProperty("cidade", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public string Cidade { get; set; }

        [JsonProperty("estado", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public string Estado { get; set; }
    }
}
