/*
 * Company payload that Newtonsoft serializes with an explicit camelCase key for each property.
 * Nested blocks come from other DTOs: the address uses the Tomador address type, and nfse carries
 * the service-invoice settings.
 */
using IntegradorTerceiroDocFiscal.DTos.Nfse;
using IntegradorTerceiroDocFiscal.Entidades.DTos.Tomador;
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Empresa
{
    public class EmpresaDTo
    {
        [JsonProperty("cpfCnpj")]
        public string CpfCnpj { get; set; }

        [JsonProperty("inscricaoMunicipal")]
        public string InscricaoMunicipal { get; set; }

        [JsonProperty("inscricaoEstadual")]
        public string InscricaoEstadual { get; set; }

        [JsonProperty("razaoSocial")]
        public string RazaoSocial { get; set; }

        [JsonProperty("nomeFantasia")]
        public string NomeFantasia { get; set; }

        [JsonProperty("certificado")]
        public string Certificado { get; set; }

        /// <summary>
        /// The bool and long fields are value types and never null. Plain serialization therefore
        /// writes false or 0 for any field left unset, rather than omitting it.
        /// </summary>
        [JsonProperty("simplesNacional")]
        public bool SimplesNacional { get; set; }

        [JsonProperty("regimeTributario")]
        public long RegimeTributario { get; set; }

        [JsonProperty("incentivoFiscal")]
        public bool IncentivoFiscal { get; set; }

        [JsonProperty("incentivadorCultural")]
        public bool IncentivadorCultural { get; set; }

        [JsonProperty("regimeTributarioEspecial")]
        public long RegimeTributarioEspecial { get; set; }

        [JsonProperty("endereco")]
        public EnderecoTomadorDTo Endereco { get; set; }

        [JsonProperty("telefone")]
        public TelefoneDTo Telefone { get; set; }

        [JsonProperty("email")]
        public string Email { get; set; }

        [JsonProperty("nfse")]
        public NfseEmpresaDTo Nfse { get; set; }
    }
}
