/*
 * Identifies the provider by its CPF or CNPJ string.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class PrestadorNfseDTo
    {
        [JsonProperty("cpfCnpj")]
        public string CpfCnpj { get; set; }
    }
}
