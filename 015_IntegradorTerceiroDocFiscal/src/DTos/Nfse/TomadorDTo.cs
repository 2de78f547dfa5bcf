/*
 * Describes the service taker of an NFS-e in JSON, with nested address and phone objects. The
 * address type comes from the Entidades.DTos.Tomador namespace.
 */
using IntegradorTerceiroDocFiscal.Entidades.DTos.Tomador;
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos.Nfse
{
    public class TomadorDTo
    {
        /// <summary>
        /// CPF and CNPJ share one string key, and nothing here tells them apart.
        /// </summary>
        [JsonProperty("cpfCnpj")]
        public string CpfCnpj { get; set; }

        [JsonProperty("razaoSocial")]
        public string RazaoSocial { get; set; }

        [JsonProperty("endereco")]
        public EnderecoTomadorDTo Endereco { get; set; }

        [JsonProperty("email")]
        public string Email { get; set; }

        [JsonProperty("inscricaoEstadual")]
        public string InscricaoEstadual { get; set; }

        [JsonProperty("inscricaoMunicipal")]
        public string InscricaoMunicipal { get; set; }

        [JsonProperty("inscricaoSuframa")]
        public string InscricaoSuframa { get; set; }

        [JsonProperty("nomeFantasia")]
        public string NomeFantasia { get; set; }

        /// <summary>
        /// OrgaoPublico is a plain bool, so a missing key reads as false.
        /// </summary>
        [JsonProperty("orgaoPublico")]
        public bool OrgaoPublico { get; set; }

        [JsonProperty("telefone")]
        public TelefoneDTo Telefone { get; set; }

        /// <summary>
        /// Unlike the registration numbers above, this indicator is a long and defaults to 0 when
        /// absent.
        /// </summary>
        [JsonProperty("indicadorInscricaoEstadual")]
        public long IndicadorInscricaoEstadual { get; set; }

        [JsonProperty("codigoEstrangeiro")]
        public string CodigoEstrangeiro { get; set; }
    }
}
