/*
 * Reads the cancellation timestamp of a sale from the dataHoraCancelamento key.
 */
using System;
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Entidades
{
    public class VendaCancelada
    {
        [JsonProperty(PropertyName = "dataHoraCancelamento")]
        public DateTime DataHora;
    }
}
