/*
 * Describes the construction site tied to a service, with its codes, address and location names.
 * Newtonsoft maps each property to a JSON key of the same name.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.TalsaRo.Entidades.NotaFiscalServico
{
    public class ObraDto
    {
        /// <summary>
        /// Codigo and CodigoObra are nullable ints, so an unset value is null rather than 0.
        /// </summary>
        [JsonProperty("Codigo")]
        public int? Codigo { get; set; }

        [JsonProperty("CodigoObra")]
        public int? CodigoObra { get; set; }

        [JsonProperty("InscricaoImobiliariaFiscal")]
        public string InscricaoImobiliariaFiscal { get; set; }

        [JsonProperty("Descricao")]
        public string Descricao { get; set; }

        [JsonProperty("CodigoART")]
        public string CodigoART { get; set; }

        [JsonProperty("Logradouro")]
        public string Logradouro { get; set; }

        /// <summary>
        /// City, country and postal codes here are strings, unlike the int? codes in Endereco, so
        /// leading zeros are kept.
        /// </summary>
        [JsonProperty("CodigoCidadeIBGE")]
        public string CodigoCidadeIBGE { get; set; }

        [JsonProperty("NomeCidadeObra")]
        public string NomeCidadeObra { get; set; }

        [JsonProperty("NomeEstadoObra")]
        public string NomeEstadoObra { get; set; }

        [JsonProperty("CodigoPaisObraBACEN")]
        public string CodigoPaisObraBACEN { get; set; }

        [JsonProperty("NomePaisObra")]
        public string NomePaisObra { get; set; }

        [JsonProperty("CEP")]
        public string CEP { get; set; }

        [JsonProperty("Numero")]
        public string Numero { get; set; }

        [JsonProperty("Complemento")]
        public string Complemento { get; set; }

        [JsonProperty("Bairro")]
        public string Bairro { get; set; }

        /// <summary>
        /// CidadeObraIBGE and CodigoCidadeIBGE are separate properties with separate JSON keys, and
        /// each is serialized on its own.
        /// </summary>
        [JsonProperty("CidadeObraIBGE")]
        public string CidadeObraIBGE { get; set; }
    }
}
