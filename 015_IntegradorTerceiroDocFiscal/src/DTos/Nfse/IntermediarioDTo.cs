using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos.Nfse
{
    /// <summary>
    /// CpfCnpj and InscricaoMunicipal are strings, so leading zeros and punctuation are kept as
    /// given. Tipo is a long code and goes out as 0 when unset.
    /// </summary>
    public class IntermediarioDTo
    {
        /// <summary>
        /// Tipo do intermediario de serviços
        /// </summary>
        [JsonProperty("tipo")]
        public long Tipo { get; set; }

        /// <summary>
        /// CPF/CNPJ do intermediario
        /// </summary>
        [JsonProperty("cpfCnpj")]
        public string CpfCnpj { get; set; }

        /// <summary>
        /// Razão Social do intermediario
        /// </summary>
        [JsonProperty("razaoSocial")]
        public string RazaoSocial { get; set; }

        /// <summary>
        /// Inscriçaõ municipal do intermediario
        /// </summary>
        [JsonProperty("inscricaoMunicipal")]
        public string InscricaoMunicipal { get; set; }
    }
}
