/*
 * Carries a date and an official decimal rate, which Newtonsoft.Json maps to the keys data and
 * valorOficial.
 */
using Newtonsoft.Json;
using System;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Entidades
{
    public class DolarCotacao
    {
        [JsonProperty(PropertyName = "data")]
        public DateTime Data;

        [JsonProperty(PropertyName = "valorOficial")]
        public decimal ValorOficial;
    }
}
