/*
 * One webhook entry of an invoice: a timestamp from date and a protocol string.
 */
using Newtonsoft.Json;
using System;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class WebHookNfseDTo
    {
        [JsonProperty("date")]
        public DateTimeOffset Date { get; set; }

        [JsonProperty("protocol")]
        public string Protocol { get; set; }
    }
}
