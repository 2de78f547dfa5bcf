/*
 * Envelope that pairs a service name with a payload of any type, serialized under the keys servico
 * and dados.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Parametros
{
    public class ParametrosRequisicao
    {
        [JsonProperty(PropertyName = "servico")]
        public string Servico;

        [JsonProperty(PropertyName = "dados")]
        public object Dados;

    }
}
