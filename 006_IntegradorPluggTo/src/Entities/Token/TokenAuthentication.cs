using Newtonsoft.Json;

namespace IntegradorPluggTo.Entities.Token
{
    /// <summary>
    /// Answer of oauth/token; only the access token is read.
    /// </summary>
    public sealed class TokenAuthentication
    {
        [JsonProperty("access_token")]
        public string AccessToken { get; set; }
    }
}
