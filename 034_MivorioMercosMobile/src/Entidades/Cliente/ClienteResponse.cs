/*
 * Maps a response body with a message and one error object naming a field.
 */
using Newtonsoft.Json;

namespace Mivorio.MercosMobile.Entidades.Cliente
{
    public class ClienteResponse
    {
        [JsonProperty("mensagem")]
        public string Mensagem { get; set; }

        [JsonProperty("erros")]
        public Erro Erros { get; set; }
    }
}
