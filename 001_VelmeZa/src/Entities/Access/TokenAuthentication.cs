/*
 * Maps a JSON reply made of a success flag, a message string and a data object, bound to the
 * sucesso, mensagens and dados keys.
 */
using Newtonsoft.Json;

namespace VelmeZa.Entities.Access
{
    public sealed class TokenAuthentication
    {
        [JsonProperty("sucesso")]
        public bool Sucesso { get; set; }

        [JsonProperty("mensagens")]
        public string Mensagens { get; set; }

        [JsonProperty("dados")]
        public Dados Dados { get; set; }
    }
}
