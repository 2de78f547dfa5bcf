using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.Login
{
    /// <summary>
    /// Login result; "data" is absent when the login is refused, leaving DadosToken null.
    /// </summary>
    public class RetornoToken
    {
        [JsonProperty("data", NullValueHandling = NullValueHandling.Ignore)]
        public DadosToken DadosToken { get; set; }
    }

    public class DadosToken
    {
        [JsonProperty("token")]
        public string Token { get; set; }
    }
}
