/*
 * Maps the JSON answer of the token request: a success flag, messages, and the access token with
 * its expiry.
 */
using Newtonsoft.Json;
using System;

namespace VelmeZa.Entities.Access
{
    ///<summary>Class responsible for mapping of return of API answer generation token.</summary>
    public sealed class TokenAuthenticationResponse
    {
        [JsonProperty("mensagens")]
        public string Mensagens { get; set; }

        [JsonProperty("dados")]
        public Dados Dados { get; set; }

        [JsonProperty("sucesso")]
        public bool Sucesso { get; set; } = false;
    }

    public sealed class Dados
    {
        [JsonProperty("accessToken")]
        public string AccessToken { get; set; }

        /// <summary>
        /// Read as a DateTime, so "expiresIn" must hold a date, not a count of seconds.
        /// </summary>
        [JsonProperty("expiresIn")]
        public DateTime ExpiresIn { get; set; }
    }
}
