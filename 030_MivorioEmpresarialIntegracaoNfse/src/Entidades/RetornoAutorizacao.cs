/*
 * Response of /conta/acesso. BuscarAutorizacao uses Token, read from "data", as the bearer value
 * and does not check Sucesso.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoNfse.Entidades
{
    public class RetornoAutorizacao
    {
        [JsonProperty("success")]
        public bool Sucesso { get; set; }
        [JsonProperty("data")]
        public string Token { get; set; }
    }
}
