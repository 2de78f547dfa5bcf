/*
 * Carries invoice data as JSON. The XML and PDF content, raw or as Base64 text, sits in ignored
 * properties that the serializer never reads or writes, so calling code must fill them.
 */
using System;
using Newtonsoft.Json;

namespace Mivorio.MercosMobile.Entidades.NotaFiscal
{
    public class NotaFiscalIntegracao
    {
        [JsonProperty(PropertyName = "numero")]
        public string NumeroDocumento { get; set; }

        [JsonProperty(PropertyName = "serie")]
        public string SerieNotaFiscal { get; set; }

        [JsonProperty(PropertyName = "chave_acesso")]
        public string ChaveNotaFiscal { get; set; }

        [JsonProperty(PropertyName = "valor")]
        public decimal Valor { get; set; }

        /// <summary>
        /// The emission date is kept as text, so whoever reads it must parse the format itself.
        /// </summary>
        [JsonProperty(PropertyName = "data_emissao")]
        public string DataEmissao { get; set; }

        /// <summary>
        /// Each byte array has a Base64 twin, and nothing in this type keeps the pair in step.
        /// </summary>
        [JsonIgnore]
        public Byte[] ArquivoXml { get; set; }

        [JsonIgnore]
        public string ArquivoXmlBase64 { get; set; }

        [JsonIgnore]
        public Byte[] ArquivoPdf { get; set; }

        [JsonIgnore]
        public string ArquivoPdfBase64 { get; set; }

        [JsonProperty(PropertyName = "cliente_id")]
        public long CodigoCliente { get; set; }

        [JsonProperty(PropertyName = "pedido_id")]
        public long CodigoPedido { get; set; }

        [JsonProperty(PropertyName = "excluido")]
        public bool Excluido { get; set; }
    }
}
