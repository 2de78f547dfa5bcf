/*
 * Describes the service taker with the same keys and nested Endereco and Contato as Prestador, but
 * without the registration, CNAE, logo and final-consumer fields.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.TalsaRo.Entidades.NotaFiscalServico
{
    public class Tomador
    {
        [JsonProperty("RazaoSocial")]
        public string RazaoSocial { get; set; }
        [JsonProperty("CpfCnpj")]
        public string CpfCnpj { get; set; }
        [JsonProperty("Im")]
        public string Im { get; set; }
        [JsonProperty("Ie")]
        public string Ie { get; set; }
        [JsonProperty("IndicadorEstrangeiro")]
        public string IndicadorEstrangeiro { get; set; }
        [JsonProperty("NomeFantasia")]
        public string NomeFantasia { get; set; }
        
        [JsonProperty("CodigoMunicipio")]
        public string CodigoMunicipio { get; set; }
        /// <summary>
        /// Retention flags are plain strings here, as in Prestador, so any value passes through
        /// unchecked and a missing key leaves null.
        /// </summary>
        [JsonProperty("DescontaRetencaoTotalNF")]
        public string DescontaRetencaoTotalNF { get; set; }
        [JsonProperty("RetemIss")]
        public string RetemIss { get; set; }
        [JsonProperty("Endereco")]
        public Endereco Endereco { get; set; }
        [JsonProperty("Contato")]
        public Contato Contato { get; set; }
        
    }
}
