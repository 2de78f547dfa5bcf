/*
 * Maps one email entry of a helpdesk person between Portuguese property names and the API's JSON
 * field names.
 */
using Newtonsoft.Json;
using Mivorio.Movidesk.Entidades.Enumeradores;

namespace Mivorio.Movidesk.Entidades
{
    public class Email
    {
        [JsonProperty("emailType")]
        public TipoEmail TipoEmail { get; set; }

        [JsonProperty("email")]
        public string Descricao { get; set; }

        [JsonProperty("isDefault")]
        public bool Padrao { get; set; }
    }
}
