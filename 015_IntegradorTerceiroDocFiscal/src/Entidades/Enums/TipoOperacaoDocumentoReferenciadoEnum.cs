/*
 * Operation types of a referenced document, with values 1 to 4 and 99 and no member at 0. Each
 * member also carries a JsonProperty label that repeats its number as two digits, such as 01 or
 * 99.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.Enums
{
    public enum TipoOperacaoDocumentoReferenciadoEnum
    {
        [JsonProperty("01")]
        RepasseRemuneracaoIntermediacaoImoveis = 1,
        
        [JsonProperty("02")]
        RepasseFornecedorAgenciaTurismo = 2,
        
        [JsonProperty("03")]
        ReembolsoProducaoExternaPublicidade = 3,
        
        [JsonProperty("04")]
        ReembolsoMidiaPublicidade = 4,
        
        [JsonProperty("99")]
        OutrosReembolsos = 99
    }
}
