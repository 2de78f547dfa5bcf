/*
 * Error response shape listing Erro entries under the JSON "errors" key.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoStone.Entidades.Pedido
{
    public class RetornoErro
    {
        [JsonProperty("errors")]
        public Erro[] Erros { get; set; }
    }
}
