/*
 * Result of a queued invoice request as returned in JSON: HTTP status, note and batch numbers,
 * protocol, links and raw request and response text. Newtonsoft falls back to a case-insensitive
 * key match, so the mixed-case keys still bind.
 */
using Newtonsoft.Json;
using System.Net;

namespace Mivorio.Empresarial.TalsaRo.Entidades.Response
{
    public class ResultadoRequisicaoFila
    {
        /// <summary>
        /// HttpStatusCode enum; Newtonsoft reads it from a number or a name and, by default, writes
        /// it as a number.
        /// </summary>
        [JsonProperty("StatusCode")]
        public HttpStatusCode StatusCode { get; set; }

        [JsonProperty("numeroNota")]
        public string NumeroNota { get; set; }

        [JsonProperty("numeroLote")]
        public string NumeroLote { get; set; }

        [JsonProperty("protocolo")]
        public string Protocolo { get; set; }

        /// <summary>
        /// Status is a plain int separate from StatusCode; an absent value reads as 0.
        /// </summary>
        [JsonProperty("status")]
        public int Status { get; set; }

        [JsonProperty("codigoVerificador")]
        public string CodigoVerificador { get; set; }

        [JsonProperty("dataEmissao")]
        public string DataEmissao { get; set; }

        [JsonProperty("linkNota")]
        public string LinkNota { get; set; }

        [JsonProperty("descricao")]
        public string Descricao { get; set; }

        [JsonProperty("dataHoraRequisicao")]
        public string DataHoraRequisicao { get; set; }

        [JsonProperty("respostaWebService")]
        public string RespostaWebService { get; set; }

        [JsonProperty("requisicao")]
        public string Requisicao { get; set; }

        [JsonProperty("xmlNota")]
        public string XmlNota { get; set; }

        [JsonProperty("pdfNota")]
        public string PdfNota { get; set; }

        /// <summary>
        /// Nullable longs, so a missing id stays null instead of 0.
        /// </summary>
        [JsonProperty("EmissaoNfseId")]
        public long? EmissaoNfseId { get; set; }

        [JsonProperty("Id")]
        public long? Id { get; set; }
    }
}
