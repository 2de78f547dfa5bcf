/*
 * Request bodies for enabling an account: AtivacaoConta nests ConfiguracoesStone under the "stone"
 * key, and ConfiguracaoIntegracao supplies its payment type and printer flag.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoStone.Entidades.Conta
{
    public class AtivacaoConta
    {
        [JsonProperty("stone")]
        public ConfiguracoesStone ConfiguracoesStone { get; set; }
    }

    public class ConfiguracaoIntegracao
    {
        [JsonProperty("payment_type")]
        public string TipoPagamento { get; set; }

        [JsonProperty("printer_integration_enabled")]
        public bool IntegracaoImpressoraHabilitada { get; set; }
    }



}
