/*
 * Identifies a deduction document by a single free-text string.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.TalsaRo.Entidades.NotaFiscalServico
{
    public class OutroDocumento
    {
        [JsonProperty("IdentificacaoDocumento")]
        public string IdentificacaoDocumento { get; set; }
    }
}
