/*
 * Identifies an RPS by type, series and number plus an authorization code; every field is a
 * string, so no numeric range is enforced here.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.TalsaRo.Entidades.NotaFiscalServico
{
    public class IdentificacaoRps
    {
        [JsonProperty("Tipo")]
        public string Tipo { get; set; }

        [JsonProperty("Serie")]
        public string Serie { get; set; }

        [JsonProperty("Numero")]
        public string Numero { get; set; }

        [JsonProperty("CodigoAutorizacaoEmissaoDocumentosFiscais")]
        public string CodigoAutorizacaoEmissaoDocumentosFiscais { get; set; }
    }
}
