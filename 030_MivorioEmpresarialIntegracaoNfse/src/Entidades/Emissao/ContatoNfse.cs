/*
 * Contact data nested in EntidadeNfse.Contato. CodigoEntidade is left out of the JSON, and the
 * other fields map to camelCase keys.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoNfse.Entidades.Emissao
{
    public class ContatoNfse
    {
        [JsonIgnore]
        public int CodigoEntidade { get; set; }
        [JsonProperty("email")]
        public string Email { get; set; }
        [JsonProperty("telefone")]
        public string Telefone { get; set; }
        [JsonProperty("telefoneDdd")]
        public string TelefoneDdd { get; set; }
    }
}
