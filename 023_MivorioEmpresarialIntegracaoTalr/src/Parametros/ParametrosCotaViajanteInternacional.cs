/*
 * Request body for an international traveller quota query, sending the traveller document under
 * the key documento.
 */
using Newtonsoft.Json;
using Mivorio.Empresarial.IntegracaoTalroLix.Entidades;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Parametros
{
    public class ParametrosCotaViajanteInternacional
    {
        [JsonProperty(PropertyName = "documento")]
        public DocumentoViajante Documento;
    }
}
