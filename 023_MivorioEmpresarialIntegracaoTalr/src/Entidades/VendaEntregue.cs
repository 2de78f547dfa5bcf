/*
 * Reads the delivery timestamp of a sale from the dataHoraEntrega JSON key.
 */
using System;
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Entidades
{
    public class VendaEntregue
    {
        [JsonProperty(PropertyName = "dataHoraEntrega")]
        public DateTime DataHora;
    }
}
