/*
 * One message in Retorno.Mensagens. The JSON key "mensagem" maps to Texto because a member cannot
 * share the name of its enclosing class.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoNfse.Entidades.Retorno.Emissao
{
    public class Mensagem
    {
        [JsonProperty("codigo")]                
        public string Codigo { get; set; }
        [JsonProperty("mensagem")]
        public string Texto { get; set; }
        [JsonProperty("correcao")]
        public string Correcao { get; set; }             
        [JsonProperty("numeroLote")]
        public string NumeroLote { get; set; }
        [JsonProperty("numeroRps")]
        public string NumeroRps { get; set; }
    }
}
