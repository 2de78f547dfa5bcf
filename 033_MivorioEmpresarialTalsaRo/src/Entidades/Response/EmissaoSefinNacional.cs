/*
 * Response model with one string property, nfseXmlGZipB64; nothing here decodes it.
 */
namespace Mivorio.Empresarial.TalsaRo.Entidades.Response
{
    public class EmissaoSefinNacional
    {
        public string nfseXmlGZipB64 { get; set; }
    }
}
