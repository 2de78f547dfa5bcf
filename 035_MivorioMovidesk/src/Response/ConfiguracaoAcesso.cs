/*
 * Answer of the status service. BuscarConfiguracaoAcesso reads its three flags in the order
 * Movidesk, DeskManager, Direct and does not read Mensagem.
 */
using Newtonsoft.Json;

namespace Mivorio.Movidesk.Response
{
    public class ConfiguracaoAcesso
    {
        [JsonProperty("LiberadoDirect")]
        public bool LiberadoDirect { get; set; }

        [JsonProperty("LiberadoMovidesk")]
        public bool LiberadoMovidesk { get; set; }

        [JsonProperty("LiberadoDeskManager")]
        public bool LiberadoDeskManager { get; set; }


        [JsonProperty("Mensagem")]
        public string Mensagem { get; set; }
    }
}
