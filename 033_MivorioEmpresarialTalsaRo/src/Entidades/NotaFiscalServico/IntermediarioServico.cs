/*
 * Intermediary party of a service, with name, registration numbers and nested Contato and Endereco
 * objects that stay null when not set.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.TalsaRo.Entidades.NotaFiscalServico
{
    public class IntermediarioServico
    {
        [JsonProperty("RazaoSocial")]
        public string RazaoSocial { get; set; }

        [JsonProperty("Im")]
        public string Im { get; set; }

        [JsonProperty("CpfCnpj")]
        public string CpfCnpj { get; set; }

        [JsonProperty("Contato")]
        public Contato Contato { get; set; }

        [JsonProperty("Endereco")]
        public Endereco Endereco { get; set; }
    }
}
