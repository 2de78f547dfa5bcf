/*
 * Nested return data of an invoice, keyed in camelCase.
 */
using Newtonsoft.Json;
using System;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class RetornoDadosNfseDTo
    {
        [JsonProperty("protocoloPrefeitura")]
        public string ProtocoloPrefeitura { get; set; }

        [JsonProperty("situacao")]
        public string Situacao { get; set; }

        [JsonProperty("codigoVerificacao")]
        public string CodigoVerificacao { get; set; }

        /// <summary>
        /// This is a non-nullable DateTimeOffset. When the key is absent it keeps its default
        /// value, and a null value makes Newtonsoft throw.
        /// </summary>
        [JsonProperty("dataAutorizacao")]
        public DateTimeOffset DataAutorizacao { get; set; }

        [JsonProperty("mensagemRetorno")]
        public string MensagemRetorno { get; set; }

        [JsonProperty("numeroNfse")]
        public string NumeroNfse { get; set; }
    }
}
