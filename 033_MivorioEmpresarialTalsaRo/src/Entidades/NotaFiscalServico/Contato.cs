/*
 * Contact details for a party on the invoice; phone and area code are strings, so any leading
 * zeros are kept.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.TalsaRo.Entidades.NotaFiscalServico
{
    public class Contato
    {
        [JsonProperty("Telefone")]
        public string Telefone { get; set; }

        [JsonProperty("Email")]
        public string Email { get; set; }

        [JsonProperty("TelefoneDdd")]
        public string TelefoneDdd { get; set; }
    }
}
