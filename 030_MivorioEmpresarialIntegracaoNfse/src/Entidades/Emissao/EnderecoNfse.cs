/*
 * Address nested in EntidadeNfse.Endereco. CodigoEntidade is excluded from the JSON, and every
 * other property maps to the key named in its attribute.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoNfse.Entidades.Emissao
{
    public class EnderecoNfse
    {
        [JsonIgnore]
        public int CodigoEntidade { get; set; }
        [JsonProperty("logradouro")]
        public string Logradouro { get; set; }
        /// <summary>
        /// Numero is an int, so an unset number is serialized as 0 and a non-numeric street number
        /// cannot be held.
        /// </summary>
        [JsonProperty("numero")]
        public int Numero { get; set; }
        [JsonProperty("bairro")]
        public string Bairro { get; set; }
        [JsonProperty("codigoMunicipio")]
        public int CodigoMunicipio { get; set; }
        [JsonProperty("codigoPais")]
        public int CodigoPais { get; set; }
        [JsonProperty("uf")]
        public string Uf { get; set; }
        [JsonProperty("cep")]
        public string Cep { get; set; }
        [JsonProperty("descricaoMunicipio")]
        public string DescricaoMunicipio { get; set; }
        /// <summary>
        /// From here on, keys are written in PascalCase exactly as given. Newtonsoft matches names
        /// case-insensitively only when reading, not when writing.
        /// </summary>
        [JsonProperty("CodigoTributacaoNacional")]
        public string CodigoTributacaoNacional { get; set; }
        [JsonProperty("AliquotaISS")]
        public decimal AliquotaISS { get; set; }
        [JsonProperty("CodigoCidadeNfse")]
        public string CodigoCidadeNfse { get; set; }
        [JsonProperty("Estrangeiro")]
        public bool Estrangeiro { get; set; }
        [JsonProperty("DescricaoEstado")]
        public string DescricaoEstado { get; set; }
        [JsonProperty("Complemento")]
        public string Complemento { get; set; }
    }   
}
