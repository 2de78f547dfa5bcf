/*
 * Receives one foreign operator from the catalogue query; BuscarOperadorEstangeiro deserializes
 * the response array into a list of these. Newtonsoft.Json maps each property from the JSON key
 * named in its JsonProperty attribute. Renaming a property is therefore harmless, but changing an
 * attribute value breaks the mapping.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoDUIMP.Servicos
{
    public class OperadorEstangeiroRetorno
    {
        [JsonProperty("seq")]
        public long Seq { get; set; }

        [JsonProperty("cpfCnpjRaiz")]
        public string CpfCnpjRaiz { get; set; }

        [JsonProperty("codigo")]
        public string Codigo { get; set; }

        [JsonProperty("versao")]
        public string Versao { get; set; }

        /// <summary>
        /// Typed object, like CodigoSubdivisaoPais, DataReferencia and the array elements below, so
        /// it takes whatever JSON value arrives and callers must check its runtime type.
        /// </summary>
        [JsonProperty("tin")]
        public object Tin { get; set; }

        [JsonProperty("nome")]
        public string Nome { get; set; }

        [JsonProperty("situacao")]
        public string Situacao { get; set; }

        [JsonProperty("logradouro")]
        public string Logradouro { get; set; }

        [JsonProperty("nomeCidade")]
        public string NomeCidade { get; set; }

        [JsonProperty("codigoSubdivisaoPais")]
        public object CodigoSubdivisaoPais { get; set; }

        [JsonProperty("codigoPais")]
        public string CodigoPais { get; set; }

        [JsonProperty("cep")]
        public string Cep { get; set; }

        [JsonProperty("codigoInterno")]
        public string CodigoInterno { get; set; }

        [JsonProperty("email")]
        public string Email { get; set; }

        [JsonProperty("dataReferencia")]
        public object DataReferencia { get; set; }

        [JsonProperty("identificacoesAdicionais")]
        public object[] IdentificacoesAdicionais { get; set; }
    }
}
