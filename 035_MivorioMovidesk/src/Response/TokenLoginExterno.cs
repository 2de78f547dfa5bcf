/*
 * Login token with its expiry; a missing expirationDate leaves DataExpiracao at DateTime.MinValue.
 */
using Newtonsoft.Json;
using System;

namespace Mivorio.Movidesk.Response
{
    public class TokenLoginExterno
    {
        [JsonProperty("token")]
        public string Token { get; set; }

        [JsonProperty("expirationDate")]
        public DateTime DataExpiracao { get; set; }
    }
}
