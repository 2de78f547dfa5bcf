/*
 * Address block for invoice parties, with optional location codes, tax data and a foreign flag.
 * Newtonsoft maps each property to a JSON key of the same name.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.TalsaRo.Entidades.NotaFiscalServico
{
    public class Endereco
    {
        [JsonProperty("Logradouro")]
        public string Logradouro { get; set; }

        [JsonProperty("Numero")]
        public string Numero { get; set; }

        [JsonProperty("Complemento")]
        public string Complemento { get; set; }

        [JsonProperty("Bairro")]
        public string Bairro { get; set; }

        /// <summary>
        /// Codes are nullable ints, so an unset code is null instead of 0, and a code stored as an
        /// int cannot keep leading zeros.
        /// </summary>
        [JsonProperty("CodigoPais")]
        public int? CodigoPais { get; set; }

        [JsonProperty("CodigoMunicipio")]
        public int? CodigoMunicipio { get; set; }

        [JsonProperty("CodigoSiafi")]
        public int? CodigoSiafi { get; set; }

        [JsonProperty("DescricaoMunicipio")]
        public string DescricaoMunicipio { get; set; }

        [JsonProperty("UF")]
        public string UF { get; set; }

        [JsonProperty("CEP")]
        public string CEP { get; set; }

        [JsonProperty("Cidade")]
        public string Cidade { get; set; }

        [JsonProperty("CodigoTributacaoNacional")]
        public string CodigoTributacaoNacional { get; set; }

        /// <summary>
        /// Rate held as decimal?, unlike the string amounts used elsewhere in the invoice model.
        /// </summary>
        [JsonProperty("AliquotaISS")]
        public decimal? AliquotaISS { get; set; }

        [JsonProperty("DescricaoEstado")]
        public string DescricaoEstado { get; set; }

        /// <summary>
        /// Non-nullable, so it always has a value and defaults to false.
        /// </summary>
        [JsonProperty("Estrangeiro")]
        public bool Estrangeiro { get; set; }
    }
}
