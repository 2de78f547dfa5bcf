/*
 * Reads when a sale was fully returned, from the dataHoraDevolucaoTotal JSON key.
 */
using System;
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Entidades
{
    public class VendaDevolvidaIntegralmente
    {
        [JsonProperty(PropertyName = "dataHoraDevolucaoTotal")]
        public DateTime DataHora;
    }
}
