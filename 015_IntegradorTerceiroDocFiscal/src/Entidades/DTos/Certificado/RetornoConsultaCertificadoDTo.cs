/*
 * Binds a certificate query reply, with each property mapped to an explicit lowercase key.
 * Vencimento stays the raw string the service sends and is not parsed as a date.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Certificado
{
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
