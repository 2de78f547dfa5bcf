using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.NotaFiscal
{
    /// <summary>
    /// Invoice saved (/nfse/salvar) or updated (/nfse/atualizar) before it is issued.
    /// </summary>
    public class NotaFiscalEnvio
    {
        [JsonProperty("numero_rps")]
        public string NumeroRps { get; set; }

        [JsonProperty("valor_servicos")]
        public decimal ValorServicos { get; set; }
    }
}
