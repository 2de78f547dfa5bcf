/*
 * Request body for a domestic traveller quota query, sending the CPF and birth date as plain
 * strings.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Parametros
{
    public class ParametrosCotaViajanteNacional
    {
        [JsonProperty(PropertyName = "cpf")]
        public string CPF;

        [JsonProperty(PropertyName = "dataNascimento")]
        public string DataNascimento;
    }
}
