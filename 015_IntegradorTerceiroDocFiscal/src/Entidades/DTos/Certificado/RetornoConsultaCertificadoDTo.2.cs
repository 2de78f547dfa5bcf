using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Certificado
{
    /// <summary>
    /// Certificate details; Vencimento is kept as text, not parsed as a date.
    /// </summary>
    public class RetornoConsultaCertificadoDTo
    {
        [JsonProperty("id")]
        public string Id { get; set; }
        [JsonProperty("nome")]
        public string Nome { get; set; }
        [JsonProperty("hash")]
        public string Hash { get; set; }
        [JsonProperty("vencimento")]
        public string Vencimento { get; set; }
        [JsonProperty("cnpj")]
        public string Cnpj { get; set; }
        [JsonProperty("email")]
        public string Email { get; set; }
    }
}
