/*
 * Points a deduction at its source document through three nested references, any of which may be
 * null. The file also defines the NF-e reference type used by the second one.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.TalsaRo.Entidades.NotaFiscalServico
{
    public class IdentificacaoDocumentoDeducao
    {
        [JsonProperty("IdentificacaoNfse")]
        public IdentificacaoNfse IdentificacaoNfse { get; set; }

        [JsonProperty("IdentificacaoNfe")]
        public IdentificacaoNfe IdentificacaoNfe { get; set; }

        [JsonProperty("OutroDocumento")]
        public OutroDocumento OutroDocumento { get; set; }
    }

    /// <summary>
    /// NF-e reference by number, state and access key, all held as strings.
    /// </summary>
    public class IdentificacaoNfe
    {
        [JsonProperty("NumeroNfe")]
        public string NumeroNfe { get; set; }

        [JsonProperty("UfNfe")]
        public string UfNfe { get; set; }

        [JsonProperty("ChaveAcessoNfe")]
        public string ChaveAcessoNfe { get; set; }
    }
}
