/*
 * Wraps one e-mail address under the JSON key email, omitted when null.
 */
using Newtonsoft.Json;

namespace Mivorio.MercosMobile.Entidades.Cliente
{
    public class Email
    {
        [JsonProperty("email", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public string Endereco { get; set; }
    }
}
