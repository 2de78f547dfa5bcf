/*
 * Maps a token reply's access_token and expires_in keys, here as properties rather than fields.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Entidades
{
    public class TokenTemporario
    {
        [JsonProperty(PropertyName = "access_token")]
        public string Token { get; set; }

        [JsonProperty(PropertyName = "expires_in")]
        public int Validade { get; set; }
    }
}
