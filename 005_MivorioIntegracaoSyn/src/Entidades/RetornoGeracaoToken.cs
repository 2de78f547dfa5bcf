/*
 * Holds a success flag and a data string under lowercase names, without JsonProperty attributes.
 */
namespace Mivorio.IntegracaoSyn.Entidades
{
    public class RetornoGeracaoToken
    {
        public bool success { get; set; }
        public string data { get; set; }
    }
}
