/*
 * Pairs a login token with a user name, read from the JSON keys Token and UserName.
 */
using Newtonsoft.Json;

namespace Mivorio.Movidesk.Entidades
{
    public class LoginExterno
    {
        [JsonProperty("Token")]
        public string Token { get; set; }

        [JsonProperty("UserName")]
        public string Email { get; set; }
    }
}
