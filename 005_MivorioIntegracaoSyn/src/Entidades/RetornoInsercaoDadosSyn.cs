/*
 * Maps a JSON reply with success, data and message keys onto Portuguese-named properties through
 * JsonProperty. The data object's dadosId becomes Dados.DadosId, and message is read as a string
 * array.
 */
using Newtonsoft.Json;

namespace Mivorio.IntegracaoSyn.Entidades
{
    public class RetornoInsercaoDadosSyn
    {
        [JsonProperty("success")]
        public bool Sucesso { get; set; }

        [JsonProperty("data")]
        public Dados Dados { get; set; }

        [JsonProperty("message")]
        public string[] Menssagem { get; set; }
    }

    public class Dados
    {
        [JsonProperty("dadosId")]
        public int DadosId { get; set; }
    }
}
