/*
 * Binds a service-invoice query reply, with every property tied to an explicit camelCase key, so
 * renaming a C# property keeps the wire name. It holds the fields sent when issuing, such as rps,
 * prestador, tomador and servicos. It also holds what the service reports afterward: id, status,
 * protocol, invoice number, webhook entries, the pdf and xml blocks and the retorno block.
 */
using IntegradorTerceiroDocFiscal.DTos.Nfse;
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class RetornoConsultaNfseDTo
    {
        [JsonProperty("idIntegracao")]
        public string IdIntegracao { get; set; }

        /// <summary>
        /// The key is "error", not "erro". Filled only when the service reports a problem.
        /// </summary>
        [JsonProperty("error")]
        public RetornoErroConsultaNfse Erro { get; set; }

        [JsonProperty("enviarEmail")]
        public bool EnviarEmail { get; set; }

        [JsonProperty("rps")]
        public RpsDTo Rps { get; set; }

        [JsonProperty("cidadePrestacao")]
        public CidadePrestacaoDTo CidadePrestacao { get; set; }

        [JsonProperty("idNotaSubstituida")]
        public string IdNotaSubstituida { get; set; }

        [JsonProperty("naturezaTributacao")]
        public long NaturezaTributacao { get; set; }

        [JsonProperty("prestador")]
        public PrestadorDTo Prestador { get; set; }

        [JsonProperty("tomador")]
        public TomadorDTo Tomador { get; set; }

        [JsonProperty("intermediario")]
        public IntermediarioDTo Intermediario { get; set; }

        /// <summary>
        /// The property name is singular, but it holds the whole servicos array.
        /// </summary>
        [JsonProperty("servicos")]
        public ServicoDTo[] Servico { get; set; }

        [JsonProperty("cargaTributaria")]
        public CargaTributariaDTo CargaTributaria { get; set; }

        [JsonProperty("impressao")]
        public ImpressaoDTo Impressao { get; set; }

        [JsonProperty("descricao")]
        public string Descricao { get; set; }

        [JsonProperty("camposExtras")]
        public CamposExtras CamposExtras { get; set; }

        [JsonProperty("informacoesComplementares")]
        public string InformacoesComplementares { get; set; }

        [JsonProperty("parcelas")]
        public ParcelaDTo[] Parcelas { get; set; }

        /// <summary>
        /// The wire key is the English protocol, while the property has a Portuguese name.
        /// </summary>
        [JsonProperty("protocol")]
        public string Protocolo { get; set; }

        [JsonProperty("status")]
        public string Status { get; set; }

        [JsonProperty("webhook")]
        public WebHookNfseDTo[] Webhook { get; set; }

        [JsonProperty("id")]
        public string Id { get; set; }

        [JsonProperty("numeroNfse")]
        public string NumeroNfse { get; set; }

        [JsonProperty("tipoAutorizacao")]
        public string TipoAutorizacao { get; set; }

        [JsonProperty("substituicao")]
        public bool Substituicao { get; set; }

        [JsonProperty("pdf")]
        public PdfDTo Pdf { get; set; }

        /// <summary>
        /// Xml reuses PdfDTo, so the xml and pdf blocks share one shape.
        /// </summary>
        [JsonProperty("xml")]
        public PdfDTo Xml { get; set; }

        /// <summary>
        /// The nested retorno object binds here as RetornoDadosNfseDTo.
        /// </summary>
        [JsonProperty("retorno")]
        public RetornoDadosNfseDTo RetornoNfse { get; set; }
    }
}
