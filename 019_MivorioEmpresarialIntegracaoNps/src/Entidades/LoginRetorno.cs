/*
 * Login response holding the access token and its expiry, which is read from "expiresIn" as a
 * DateTime.
 */
using Newtonsoft.Json;
using System;

namespace Mivorio.Empresarial.IntegracaoNps.Entidades
{
    public class LoginRetorno
    {
        [JsonProperty("acessToken")]
        public string AcessoToken { get; set; }

        [JsonProperty("expiresIn")]
        public DateTime Expira { get; set; }
    }
}
