/*
 * Holds a token response, mapping OAuth 2.0 snake_case field names onto properties through
 * RestSharp's DeserializeAs.
 */
using RestSharp.Deserializers;

namespace Mivorio.Empresarial.TalsaRo.Entidades.Municipio.Florianopolis
{
    public class TokenDTo
    {
        [DeserializeAs(Name = "access_token")]
        public string AccessToken { get; set; }

        [DeserializeAs(Name = "token_type")]
        public string TokenType { get; set; }

        [DeserializeAs(Name = "refresh_token")]
        public string RefreshToken { get; set; }

        /// <summary>
        /// Seconds until expiry; this reads as 0 when the field is absent.
        /// </summary>
        [DeserializeAs(Name = "expires_in")]
        public int ExpiresIn { get; set; }

        [DeserializeAs(Name = "scope")]
        public string Scope { get; set; }

    }
}
