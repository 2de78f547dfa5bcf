/*
 * Data for one service invoice, serialized to JSON with the nested tomador, intermediary,
 * construction site, services and payments. Most keys come from JsonProperty attributes in mixed
 * camelCase and PascalCase. NumeroLote is excluded from the JSON, and two properties without
 * attributes use their C# names. The tax totals are plain stored values: the class does not
 * recompute them, apart from the read-only ValorTotalNotaIbsCbsIs sum.
 */
using Newtonsoft.Json;
using System;
using System.Collections.Generic;

namespace Mivorio.Empresarial.IntegracaoNfse.Entidades.Emissao
{
    public class Nfse
    {
        [JsonProperty("numeroRps")]
        public string NumeroRps { get; set; }
        [JsonProperty("codigoAutorizacaoEmissaoDocumentosFiscais")]
        public string CodigoAutorizacaoEmissaoDocumentosFiscais { get; set; }
        /// <summary>
        /// Excluded from the JSON, so it is neither sent nor filled when deserializing.
        /// </summary>
        [JsonIgnore]
        public string NumeroLote { get; set; }
        [JsonProperty("DescricaoMunicipioPrestacaoServico")]
        public string DescricaoMunicipioPrestacaoServico { get; set; }
        [JsonProperty("CodigoMunicipioPrestacaoServico")]
        public int CodigoMunicipioPrestacaoServico { get; set; }
        [JsonProperty("serie")]
        public string Serie { get; set; }
        [JsonProperty("observacao")]
        public string Observacao { get; set; }
        /// <summary>
        /// Newtonsoft writes DateTime in ISO 8601 form by default.
        /// </summary>
        [JsonProperty("dataEmissao")]
        public DateTime DataEmissao { get; set; }
        [JsonProperty("dataCompetencia")]
        public DateTime DataCompetencia { get; set; }
        [JsonProperty("naturezaOperacao")]
        public int NaturezaOperacao { get; set; }
        [JsonProperty("situacaoRps")]
        public int SituacaoRps { get; set; }
        [JsonProperty("incentivoFiscal")]
        public int IncentivoFiscal { get; set; }
        [JsonProperty("optanteSimplesNacional")]
        public bool OptanteSimplesNacional { get; set; }
        [JsonProperty("incentivadorCultural")]
        public bool IncentivadorCultural { get; set; }
        [JsonProperty("regimeEspecialTributacao")]
        public int RegimeEspecialTributacao { get; set; }
        /// <summary>
        /// A null list is written as JSON null, not as an empty array.
        /// </summary>
        [JsonProperty("servicos")]
        public List<ServicoNfse> Servicos { get; set; }
        [JsonProperty("tomador")]
        public EntidadeNfse Tomador { get; set; }
        [JsonProperty("codigoLancamento")]
        public int CodigoLancamento { get; set; }
        [JsonProperty("usaTributacaoIssqnNfse1")]
        public bool UsaTributacaoIssqnNfse1 { get; set; }
        [JsonProperty("pagamentos")]
        public List<PagamentoNfse> Pagamentos { get; set; }
        /// <summary>
        /// These two have no attribute and are serialized under their C# names. A null
        /// CodigoLancamentoNotaFacil is written as null.
        /// </summary>
        public int? CodigoLancamentoNotaFacil { get; set; }
        public string JsonNfse { get; set; }
        [JsonProperty("simplesNacional")]
        public string SimplesNacional { get; set; }
        [JsonProperty("regimeApuracaoTributaria")]
        public string RegimeApuracaoTributaria { get; set; }
        [JsonProperty("intermediarioServico")]
        public EntidadeNfse IntermediarioServico { get; set; }
        [JsonProperty("obra")]
        public ObraNfse Obra { get; set; }
        [JsonProperty("ValorTotalTributacaoEstadual")]
        public decimal ValorTotalTributacaoEstadual { get; set; }
        [JsonProperty("ValorTotalTributacaoMunicipal")]
        public decimal ValorTotalTributacaoMunicipal { get; set; }
        [JsonProperty("ValorTotalTributacaoFederal")]
        public decimal ValorTotalTributacaoFederal { get; set; }
        [JsonProperty("ValorDescontoCondicional")]
        public decimal ValorDescontoCondicional { get; set; }
        [JsonProperty("ValorImpostoRetidoServico")]
        public decimal ValorImpostoRetidoServico { get; set; }
        [JsonProperty("ValorTotalBaseCalculoIbsCbs")]
        public decimal ValorTotalBaseCalculoIbsCbs { get; set; }

        [JsonProperty("ValorTotalCreditoPresumidoIbsEstadual")]
        public decimal ValorTotalCreditoPresumidoIbsEstadual { get; set; }
        [JsonProperty("ValorTotalDiferimentoIbsEstadual")]
        public decimal ValorTotalDiferimentoIbsEstadual { get; set; }
        [JsonProperty("ValorTotalDesoneradoIbsEstadual")]
        public decimal ValorTotalDesoneradoIbsEstadual { get; set; }

        /// <summary>
        /// Each total, such as ValorTotalIbsEstadual, is set by the caller. Nothing here derives it
        /// from the presumed-credit, deferral or exemption amounts beside it.
        /// </summary>
        [JsonProperty("ValorTotalIbsEstadual")]
        public decimal ValorTotalIbsEstadual { get; set; }

        [JsonProperty("ValorTotalCreditoPresumidoIbsMunicipal")]
        public decimal ValorTotalCreditoPresumidoIbsMunicipal { get; set; }
        [JsonProperty("ValorTotalDiferimentoIbsMunicipal")]
        public decimal ValorTotalDiferimentoIbsMunicipal { get; set; }
        [JsonProperty("ValorTotalDesoneradoIbsMunicipal")]
        public decimal ValorTotalDesoneradoIbsMunicipal { get; set; }

        [JsonProperty("ValorTotalIbsMunicipal")]
        public decimal ValorTotalIbsMunicipal { get; set; }
        /// <summary>
        /// Stored separately and not computed as state plus municipal IBS, so the caller must keep
        /// the two consistent.
        /// </summary>
        [JsonProperty("ValorTotalIbs")]
        public decimal ValorTotalIbs { get; set; }

        [JsonProperty("ValorTotalCreditoPresumidoCbs")]
        public decimal ValorTotalCreditoPresumidoCbs { get; set; }
        [JsonProperty("ValorTotalDiferimentoCbs")]
        public decimal ValorTotalDiferimentoCbs { get; set; }
        [JsonProperty("ValorTotalDesoneradoCbs")]
        public decimal ValorTotalDesoneradoCbs { get; set; }

        [JsonProperty("ValorTotalCbs")]
        public decimal ValorTotalCbs { get; set; }

        [JsonProperty("ValorTotalBaseCalculoImpostoSeletivo")]
        public decimal ValorTotalBaseCalculoImpostoSeletivo { get; set; }
        [JsonProperty("AliquotaImpostoSeletivo")]
        public decimal AliquotaImpostoSeletivo { get; set; }
        [JsonProperty("AliquotaImpostoSeletivoUnidadeMedidaEspecifica")]
        public decimal AliquotaImpostoSeletivoUnidadeMedidaEspecifica { get; set; }
        [JsonProperty("ValorTotalImpostoSeletivo")]
        public decimal ValorTotalImpostoSeletivo { get; set; }

        [JsonProperty("ChaveNotaFiscal")]
        public string ChaveNotaFiscal { get; set; }
        [JsonProperty("CodigoIBGECidadePrestacaoServico")]
        public string CodigoIBGECidadePrestacaoServico { get; set; }
        [JsonProperty("ValorTotalNota")]
        public decimal ValorTotalNota { get; set; }
        [JsonProperty("ValorTotalImpostoRetido")]
        public decimal ValorTotalImpostoRetido { get; set; }

        /// <summary>
        /// Read-only sum of IBS, CBS and selective tax; it does not include ValorTotalNota.
        /// Example: 10.50 + 8.80 + 0 = 19.30. Newtonsoft serializes public getter-only properties,
        /// so this value is also sent as "ValorTotalNotaIbsCbsIs" and is skipped on read.
        /// </summary>
        public decimal ValorTotalNotaIbsCbsIs => ValorTotalIbs + ValorTotalCbs + ValorTotalImpostoSeletivo;

        
    }

}
