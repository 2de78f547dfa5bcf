/*
 * Maps a token error reply from its snake_case keys error and error_description.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Entidades
{
    public class ErroToken
    {
        [JsonProperty(PropertyName = "error_description")]
        public string Descricao;

        [JsonProperty(PropertyName = "error")] public string Erro;
    }
}
