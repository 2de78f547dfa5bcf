/*
 * NFS-e settings, each under an explicit camel-case JSON key.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class NfseConfigDTo
    {
        [JsonProperty("producao")]
        public bool Producao { get; set; }

        /// <summary>
        /// The full name selects the RpsDTo from Entidades.DTos.Empresa, which is a different type
        /// from the RpsDTo in IntegradorTerceiroDocFiscal.DTos.Nfse.
        /// </summary>
        [JsonProperty("rps")]
        public Entidades.DTos.Empresa.RpsDTo Rps { get; set; }

        [JsonProperty("prefeitura")]
        public PrefeituraDTo Prefeitura { get; set; }

        [JsonProperty("email")]
        public Email Email { get; set; }

        [JsonProperty("calculoAutomaticoIbpt")]
        public CalculoAutomaticoIbpt CalculoAutomaticoIbpt { get; set; }
    }
}
