/*
 * Wraps the referenced-document array, which is written as null when unset under default settings.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos
{
    public class OperacaoDTo
    {
        [JsonProperty("documentosReferenciados")]
        public DocumentoReferenciadoDTo[] DocumentosReferenciados { get; set; }
    }
}
