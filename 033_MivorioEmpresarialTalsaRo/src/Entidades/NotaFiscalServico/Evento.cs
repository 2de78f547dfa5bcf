/*
 * Identifier and description of an event attached to an invoice, both kept as plain strings.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.TalsaRo.Entidades.NotaFiscalServico
{
    public class Evento
    {
        [JsonProperty("IdentificacaoEvento")]
        public string IdentificacaoEvento { get; set; }

        [JsonProperty("DescricaoEvento")]
        public string DescricaoEvento { get; set; }
    }
}
