/*
 * Identifies a sale for a return or delivery: the sale id goes out as id and ChaveNFe as
 * numeroNotaFiscalEntrada.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Parametros
{
    public class ParametrosVendaDevolucaoEntrega
    {
        [JsonProperty(PropertyName = "id")]
        public string IdentificacaoVenda;

        [JsonProperty(PropertyName = "numeroNotaFiscalEntrada")]
        public string ChaveNFe;
    }
}
