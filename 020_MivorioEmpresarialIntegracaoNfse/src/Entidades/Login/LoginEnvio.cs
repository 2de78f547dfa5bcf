using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.Login
{
    /// <summary>
    /// Login body. The secret key travels in the secret-key header (ApiNotaFacilBase), not in the
    /// body.
    /// </summary>
    public class LoginEnvio
    {
        /// <summary>
        /// The integrator's secret key with the service. It is not in the code: a setting, empty by
        /// default, that the host sets.
        /// </summary>
        public static string ChaveSecretaPadrao { get; set; } = "";

        [JsonIgnore]
        public string ChaveSecreta { get; set; } = ChaveSecretaPadrao;
    }
}
