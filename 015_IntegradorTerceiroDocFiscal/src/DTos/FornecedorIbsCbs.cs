/*
 * Identifies the supplier of a referenced document.
 */
using IntegradorTerceiroDocFiscal.Entidades.Enums;
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos
{
    public class FornecedorIbsCbs
    {
        [JsonProperty("cpfCnpj")]
        public string CpfCnpj { get; set; }

        [JsonProperty("codigoEstrangeiro")]
        public string CodigoEstrangeiro { get; set; }

        /// <summary>
        /// Unlike the recipient's NaoNif, this one is non-nullable, so it is always written and
        /// holds NaoInformado (0) when never set.
        /// </summary>
        [JsonProperty("naoNif")]
        public MotivoNaoNifEnum NaoNif { get; set; }

        [JsonProperty("razaoSocial")]
        public string RazaoSocial { get; set; }
    }
}
