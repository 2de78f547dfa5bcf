/*
 * Describes one document referenced by an operation: a national key, a fiscal or non-fiscal
 * document, the supplier, dates, operation type and amount. No property ignores nulls, so any
 * reference kind left unset appears as null unless the serializer settings drop it.
 */
using IntegradorTerceiroDocFiscal.Entidades.Enums;
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos
{
    public class DocumentoReferenciadoDTo
    {
        [JsonProperty("nacional")]
        public NacionalDTo Nacional { get; set; }

        [JsonProperty("fiscal")]
        public FiscalDTo Fiscal { get; set; } 

        [JsonProperty("naoFiscal")]
        public NaoFiscalDTo NaoFiscal { get; set; }

        [JsonProperty("fornecedor")]
        public FornecedorIbsCbs FornecedorIbsCbs { get; set; }

        /// <summary>
        /// Both dates travel as strings and are passed through without parsing.
        /// </summary>
        [JsonProperty("dataEmissao")]
        public string DataEmissao { get; set; }               

        [JsonProperty("competencia")]
        public string Competencia { get; set; }        

        [JsonProperty("tipoOperacao")]
        public TipoOperacaoDocumentoReferenciadoEnum TipoOperacao { get; set; }

        [JsonProperty("descricaoOperacao")]
        public string DescricaoOperacao { get; set; }

        [JsonProperty("valorOperacao")]
        public decimal ValorOperacao { get; set; }        
    }
}
