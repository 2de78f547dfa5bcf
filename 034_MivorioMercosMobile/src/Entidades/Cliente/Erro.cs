/*
 * Pairs an error message with the name of the field it concerns.
 */
using Newtonsoft.Json;

namespace Mivorio.MercosMobile.Entidades.Cliente
{
    public class Erro
    {
        [JsonProperty("mensagem")]
        public string Mensagem { get; set; }

        [JsonProperty("campo")]
        public string Campo { get; set; }
    }
}
