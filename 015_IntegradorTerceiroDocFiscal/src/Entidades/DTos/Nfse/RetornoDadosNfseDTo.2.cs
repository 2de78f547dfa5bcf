using Newtonsoft.Json;
using System;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    /// <summary>
    /// What the municipality returned for the invoice.
    /// </summary>
    public class RetornoDadosNfseDTo
    {
        [JsonProperty("protocoloPrefeitura")]
        public string ProtocoloPrefeitura { get; set; }

        [JsonProperty("situacao")]
        public string Situacao { get; set; }

        [JsonProperty("codigoVerificacao")]
        public string CodigoVerificacao { get; set; }

        /// <summary>
        /// A missing or null date makes deserialization fail, since the type is not nullable.
        /// </summary>
        [JsonProperty("dataAutorizacao")]
        public DateTimeOffset DataAutorizacao { get; set; }

        [JsonProperty("mensagemRetorno")]
        public string MensagemRetorno { get; set; }

        [JsonProperty("numeroNfse")]
        public string NumeroNfse { get; set; }
    }
}
