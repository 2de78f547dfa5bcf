/*
 * Identifies a traveller in a request by CPF or by document.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Entidades
{
    public class ViajanteParametro
    {
        /// <summary>
        /// A null CPF drops the cpf key from the JSON.
        /// </summary>
        [JsonProperty(PropertyName = "cpf", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public string CPF;

        [JsonProperty(PropertyName = "documento")]
        public DocumentoViajante Documento;
    }
}
