/*
 * The stored record in a conflict error, as opposed to the record that was sent. It carries note
 * fields along with chave, emitente and protocolo fields.
 */
using Newtonsoft.Json;
using System;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Retorno
{
    public class DadoAtualRetornoConflitoDTo
    {
        [JsonProperty("cnpj")]
        public string Cnpj { get; set; }

        [JsonProperty("razaoSocial")]
        public string RazaoSocial { get; set; }

        [JsonProperty("nomeFantasia")]
        public string NomeFantasia { get; set; }

        /// <summary>
        /// IdIntegracao is a string, as in DadoEnviadoRetornoConflitoDTo, so the sent and stored
        /// values can be compared directly.
        /// </summary>
        [JsonProperty("id")]
        public string Id { get; set; }

        [JsonProperty("idIntegracao")]
        public string IdIntegracao { get; set; }

        [JsonProperty("emissao")]
        public string Emissao { get; set; }

        [JsonProperty("tipoAutorizacao")]
        public string TipoAutorizacao { get; set; }

        [JsonProperty("situacao")]
        public string Situacao { get; set; }

        [JsonProperty("prestador")]
        public string Prestador { get; set; }

        [JsonProperty("tomador")]
        public string Tomador { get; set; }

        /// <summary>
        /// ValorServico and Valor are long, so they hold whole amounts only.
        /// </summary>
        [JsonProperty("valorServico")]
        public long ValorServico { get; set; }

        [JsonProperty("numeroNfse")]
        public string NumeroNfse { get; set; }

        /// <summary>
        /// Serie is a string here, while NotaPeriodo and ResumoNotaDTo use long.
        /// </summary>
        [JsonProperty("serie")]
        public string Serie { get; set; }

        [JsonProperty("lote")]
        public long Lote { get; set; }

        [JsonProperty("numero")]
        public long Numero { get; set; }

        [JsonProperty("codigoVerificacao")]
        public string CodigoVerificacao { get; set; }

        [JsonProperty("autorizacao")]
        public string Autorizacao { get; set; }

        [JsonProperty("mensagem")]
        public string Mensagem { get; set; }

        [JsonProperty("pdf")]
        public Uri Pdf { get; set; }

        [JsonProperty("xml")]
        public Uri Xml { get; set; }

        /// <summary>
        /// Status is a separate key from Situacao, and both are kept.
        /// </summary>
        [JsonProperty("status")]
        public string Status { get; set; }

        [JsonProperty("emitente")]
        public string Emitente { get; set; }

        [JsonProperty("destinatario")]
        public string Destinatario { get; set; }

        [JsonProperty("valor")]
        public long Valor { get; set; }

        [JsonProperty("chave")]
        public string Chave { get; set; }

        [JsonProperty("protocolo")]
        public string Protocolo { get; set; }

        /// <summary>
        /// DataAutorizacao is a raw string, like Emissao, so no date parsing happens here.
        /// </summary>
        [JsonProperty("dataAutorizacao")]
        public string DataAutorizacao { get; set; }
    }
}
