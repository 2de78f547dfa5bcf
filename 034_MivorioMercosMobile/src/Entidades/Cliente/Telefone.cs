/*
 * Wraps one phone number under the key numero, omitted when null.
 */
using Newtonsoft.Json;

namespace Mivorio.MercosMobile.Entidades.Cliente
{
    public class Telefone
    {
        [JsonProperty("numero", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public string Numero { get; set; }
    }
}
