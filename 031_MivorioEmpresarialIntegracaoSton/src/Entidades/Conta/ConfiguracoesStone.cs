/*
 * Account settings serialized as snake_case JSON: the stone code, an enabled flag, and
 * ConfiguracaoIntegracao nested as "tms_integration_settings".
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoStone.Entidades.Conta
{
    public class ConfiguracoesStone
    {
        [JsonProperty("stonecode")]
        public string CodigoStone { get; set; }

        [JsonProperty("is_enabled")]
        public bool Habilitado { get; set; }

        [JsonProperty("tms_integration_settings")]
        public ConfiguracaoIntegracao ConfiguracaoIntegracao { get; set; }
    }
}
