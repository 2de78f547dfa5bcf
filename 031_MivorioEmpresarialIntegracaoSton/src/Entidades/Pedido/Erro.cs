/*
 * One entry of RetornoErro's "errors" array, reading its "message" text.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoStone.Entidades.Pedido
{
    public class Erro
    {
        [JsonProperty("message")]
        public string Mensagem { get; set; }
    }
}
