/*
 * Error block of an invoice query, read from error in RetornoConsultaNfseDTo: classe, mensagem and
 * tipo strings.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class RetornoErroConsultaNfse
    {
        [JsonProperty("classe")]
        public string Classe { get; set; }

        [JsonProperty("mensagem")]
        public string Mensagem { get; set; }

        [JsonProperty("tipo")]
        public string Tipo { get; set; }
    }
}
