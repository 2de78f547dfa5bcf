using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.NotaFiscal
{
    /// <summary>
    /// Cancel request: the issued invoice's id and the reason given to the city.
    /// </summary>
    public class NotaFiscalCancelamento
    {
        [JsonProperty("id")]
        public int Id { get; set; }

        [JsonProperty("motivo")]
        public string Motivo { get; set; }
    }
}
