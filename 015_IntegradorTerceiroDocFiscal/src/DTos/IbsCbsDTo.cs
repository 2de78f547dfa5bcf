/*
 * Root IBS/CBS block of an NFS-e request: operation classification, incidence municipalities,
 * referenced NFS-e keys, recipient, property, and the ValoresDto with rates, amounts and summary.
 * All enum properties are always written. FinalidadeNFSe and OperacaoPessoal default to their 0
 * members, Normal and Nao. TipoOperacao and TipoEnteGovernamental also default to 0, which names
 * no member of their enums.
 */
using Newtonsoft.Json;
using IntegradorTerceiroDocFiscal.Entidades.Enums;

namespace IntegradorTerceiroDocFiscal.DTos
{
    public class IbsCbsDTo
    {
        [JsonProperty("finalidadeNFSe")]
        public FinalidadeNFSeEnum FinalidadeNFSe { get; set; }

        [JsonProperty("operacaoPessoal")]
        public SimNaoEnum OperacaoPessoal { get; set; }

        [JsonProperty("codigoOperacao")]
        public string CodigoOperacao { get; set; }

        [JsonProperty("tipoOperacao")]
        public TipoOperacaoDeServicosBensImoveisEnum TipoOperacao { get; set; }

        [JsonProperty("tipoEnteGovernamental")]
        public TipoEnteGovernamentalEnum TipoEnteGovernamental { get; set; }

        [JsonProperty("municipioIncidencia")]
        public string MunicipioIncidencia { get; set; }

        [JsonProperty("municipioIncidenciaIbsCbs")]
        public string MunicipioIncidenciaIbsCbs { get; set; }

        [JsonProperty("referenciasNFSe")]
        public ReferenciasNFSeDTo[] ReferenciasNFSe { get; set; }

        [JsonProperty("destinatario")]
        public DestinatarioIbsCbsDTo DestinatarioIbsCbs { get; set; }

        [JsonProperty("imovel")]
        public ImovelDTo Imovel { get; set; }

        [JsonProperty("valores")]
        public ValoresDto Valores { get; set; }
    }
        
}
