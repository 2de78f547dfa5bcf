/*
 * An event with an identifier and a date range. Codigo is read and written under the key id, and
 * both dates stay unparsed strings.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos
{
    public class EventoDto
    {
        [JsonProperty("id")]
        public string Codigo { get; set; }
        [JsonProperty("descricao")]
        public string Descricao { get; set; }
        [JsonProperty("dataInicio")]
        public string DataInicio { get; set; }
        [JsonProperty("dataFim")]
        public string DataFim { get; set; }
    }
}
