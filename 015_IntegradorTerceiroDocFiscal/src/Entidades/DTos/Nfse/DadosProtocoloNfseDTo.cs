/*
 * Protocol data for an NFS-e. Only Protocolo has an explicit JSON key ("protocol"), so the other
 * members map by their property names.
 */
using Newtonsoft.Json;
using System;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class DadosProtocoloNfseDTo
    {
        public string Response { get; set; }
        public DateTimeOffset Date { get; set; }
        [JsonProperty("protocol")]
        public string Protocolo { get; set; }
        public string Status { get; set; }
    }
}
