using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    /// <summary>
    /// Error block found inside an invoice query reply.
    /// </summary>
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
