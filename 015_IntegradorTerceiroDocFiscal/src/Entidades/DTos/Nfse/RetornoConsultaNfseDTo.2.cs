using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    /// <summary>
    /// Full invoice as the service returns it on query; Erro is filled only when the service
    /// reports a problem.
    /// </summary>
    public class RetornoConsultaNfseDTo
    {
        [JsonProperty("idIntegracao")]
        public string IdIntegracao { get; set; }

        [JsonProperty("error")]
        public RetornoErroConsultaNfse Erro { get; set; }

        [JsonProperty("enviarEmail")]
        public bool EnviarEmail { get; set; }

        [JsonProperty("rps")]
        public IntegradorTerceiroDocFiscal.DTos.Nfse.RpsDTo Rps { get; set; }

        [JsonProperty("cidadePrestacao")]
        public IntegradorTerceiroDocFiscal.DTos.Nfse.CidadePrestacaoDTo CidadePrestacao { get; set; }

        [JsonProperty("idNotaSubstituida")]
        public string IdNotaSubstituida { get; set; }

        [JsonProperty("naturezaTributacao")]
        public long NaturezaTributacao { get; set; }

        [JsonProperty("prestador")]
        public IntegradorTerceiroDocFiscal.DTos.Nfse.PrestadorDTo Prestador { get; set; }

        [JsonProperty("tomador")]
        public IntegradorTerceiroDocFiscal.DTos.Nfse.TomadorDTo Tomador { get; set; }

        [JsonProperty("intermediario")]
        public IntegradorTerceiroDocFiscal.DTos.Nfse.IntermediarioDTo Intermediario { get; set; }

        /// <summary>
        /// The JSON key is the plural "servicos" and it maps to an array.
        /// </summary>
        [JsonProperty("servicos")]
        public IntegradorTerceiroDocFiscal.DTos.Nfse.ServicoDTo[] Servico { get; set; }

        [JsonProperty("cargaTributaria")]
        public IntegradorTerceiroDocFiscal.DTos.Nfse.CargaTributariaDTo CargaTributaria { get; set; }

        [JsonProperty("impressao")]
        public IntegradorTerceiroDocFiscal.DTos.Nfse.ImpressaoDTo Impressao { get; set; }

        [JsonProperty("descricao")]
        public string Descricao { get; set; }

        [JsonProperty("camposExtras")]
        public CamposExtras CamposExtras { get; set; }

        [JsonProperty("informacoesComplementares")]
        public string InformacoesComplementares { get; set; }

        [JsonProperty("parcelas")]
        public IntegradorTerceiroDocFiscal.DTos.Nfse.ParcelaDTo[] Parcelas { get; set; }

        /// <summary>
        /// The JSON key is the English "protocol" while the property is named Protocolo.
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

        /// <summary>
        /// Xml reuses the PdfDTo shape.
        /// </summary>
        [JsonProperty("pdf")]
        public PdfDTo Pdf { get; set; }

        [JsonProperty("xml")]
        public PdfDTo Xml { get; set; }

        /// <summary>
        /// Holds the municipal outcome: authorization, verification code and number.
        /// </summary>
        [JsonProperty("retorno")]
        public RetornoDadosNfseDTo RetornoNfse { get; set; }
    }
}
