/*
 * Reads when a sale was partly returned, from the dataHoraDevolucaoParcial JSON key.
 */
using System;
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Entidades
{
    public class VendaDevolvidaParcialmente
    {
        [JsonProperty(PropertyName = "dataHoraDevolucaoParcial")]
        public DateTime DataHora;
    }
}
