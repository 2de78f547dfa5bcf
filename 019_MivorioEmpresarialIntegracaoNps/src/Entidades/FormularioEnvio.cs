/*
 * Request body that identifies a respondent by email and initial token when asking for a form URL.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoNps.Entidades
{
    public class FormularioEnvio
    {
        [JsonProperty("email")]
        public string Email { get; set; }

        [JsonProperty("tokenInicial")]
        public string TokenInicial { get; set; }
    }
}
