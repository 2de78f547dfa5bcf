using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.NotaFiscal
{
    /// <summary>
    /// Issue request: names the saved invoice by its id.
    /// </summary>
    public class NotaFiscalEmissao
    {
        [JsonProperty("id")]
        public int Id { get; set; }
    }
}
