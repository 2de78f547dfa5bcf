/*
 * Maps the reply for a registered sale: its id, sale time and the nested Darf payment data.
 */
using System;
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Entidades
{
    public class VendaProcessada
    {
        [JsonProperty(PropertyName = "darf")] public Darf Darf;

        [JsonProperty(PropertyName = "dataHoraVenda")]
        public DateTime DataVenda;

        [JsonProperty(PropertyName = "idVenda")]
        public string IndentificacaoVenda;
    }
}
