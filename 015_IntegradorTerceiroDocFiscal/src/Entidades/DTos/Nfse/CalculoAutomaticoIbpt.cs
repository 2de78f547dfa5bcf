/*
 * Wraps one on/off flag, which the NFC-e, NF-e and NFS-e config types reuse.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class CalculoAutomaticoIbpt
    {
       [JsonProperty("ativo")]
       public bool Ativo { get; set; }
    }
}
