/*
 * Describes the service provider issuing the note: names, tax identifiers, municipality, retention
 * flags, nested Endereco and Contato, a CNAE code and a logo. For the fields it shares with
 * Tomador it uses the same keys, so both can be filled from the same JSON shape.
 */
using Newtonsoft.Json;
using System.ComponentModel.DataAnnotations;

namespace Mivorio.Empresarial.TalsaRo.Entidades.NotaFiscalServico
{
    public class Prestador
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
        [JsonProperty("DescontaRetencaoTotalNF")]
        public string DescontaRetencaoTotalNF { get; set; }
        /// <summary>
        /// RetemIss and DescontaRetencaoTotalNF are free strings, while ConsumidorFinal is a bool
        /// that defaults to false when absent; this class does not restrict the text of the string
        /// flags.
        /// </summary>
        [JsonProperty("RetemIss")]
        public string RetemIss { get; set; }
        [JsonProperty("Endereco")]
        public Endereco Endereco { get; set; }
        [JsonProperty("Contato")]
        public Contato Contato { get; set; }

        [JsonProperty("InscricaoMobiliaria")]
        public string InscricaoMobiliaria { get; set; }

        [JsonProperty("CodigoCnae")]
        public string CodigoCnae { get; set; }

        [JsonProperty("LogoEmpresa")]
        public string LogoEmpresa { get; set; }

        [JsonProperty("ConsumidorFinal")]
        public bool ConsumidorFinal { get; set; }
    }
}
