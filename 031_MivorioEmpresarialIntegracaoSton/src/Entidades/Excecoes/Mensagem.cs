/*
 * Reads the "message" field of a 412 error body in ApiBase.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoStone.Entidades.Excecoes
{
    public class Mensagem
    {
        [JsonProperty("message")]
        public string MensagemRetorno { get; set; }
    }
}
