/*
 * Root model of a service invoice in JSON, gathering identification, dates, tax flags, totals and
 * nested parties, services, payment, deduction and adjustment blocks. Newtonsoft writes each
 * property under its JsonProperty name, or under the C# name when no attribute is present.
 * Amounts, flags and codes are strings, so formatting and validation happen wherever the object is
 * filled. With default serializer settings, nested objects and lists left null come out as JSON
 * nulls.
 */
using Newtonsoft.Json;
using Mivorio.Empresarial.TalsaRo.Entidades.FilaNotaFiscalServico;
using System;
using System.Collections.Generic;

namespace Mivorio.Empresarial.TalsaRo.Entidades.NotaFiscalServico
{
    public class Nota
    {
        [JsonProperty("CodigoNumericoAleatorio")]
        public string CodigoNumericoAleatorio { get; set; }

        [JsonProperty("HoraEmissao")]
        public string HoraEmissao { get; set; }

        [JsonProperty("NumeroRps")]
        public string NumeroRps { get; set; }

        [JsonProperty("CodigoAutorizacaoEmissaoDocumentosFiscais")]
        public string CodigoAutorizacaoEmissaoDocumentosFiscais { get; set; }

        [JsonProperty("Serie")]
        public string Serie { get; set; }

        [JsonProperty("Observacao")]
        public string Observacao { get; set; }

        /// <summary>
        /// The three dates are nullable, so an unset date is null rather than DateTime.MinValue.
        /// </summary>
        [JsonProperty("DataEmissao")]
        public DateTime? DataEmissao { get; set; }

        [JsonProperty("DataCompetencia")]
        public DateTime? DataCompetencia { get; set; }

        [JsonProperty("DataAtual")]
        public DateTime? DataAtual { get; set; }

        /// <summary>
        /// No JsonProperty here or on the next two, so Newtonsoft uses the C# name and renaming the
        /// property changes the JSON key.
        /// </summary>
        public string FinalidadeNFSe { get; set; }

        public string TipoFinalidadeNFSeDebito { get; set; }

        public string TipoFinalidadeNFSeCredito { get; set; }

        [JsonProperty("NaturezaOperacao")]
        public string NaturezaOperacao { get; set; }

        [JsonProperty("SituacaoRPS")]
        public string SituacaoRPS { get; set; }

        [JsonProperty("IncentivoFiscal")]
        public string IncentivoFiscal { get; set; }

        [JsonProperty("OptanteSimplesNacional")]
        public string OptanteSimplesNacional { get; set; }

        [JsonProperty("IncentivadorCultural")]
        public string IncentivadorCultural { get; set; }

        [JsonProperty("RegimeEspecialTributacao")]
        public string RegimeEspecialTributacao { get; set; }

        [JsonProperty("Status")]
        public string Status { get; set; }

        [JsonProperty("CodigoLancamento")]
        public string CodigoLancamento { get; set; }

        /// <summary>
        /// Flag carried as a string, so its accepted values are decided by whoever fills the note.
        /// </summary>
        [JsonProperty("UsaTributacaoISSQNNfse1")]
        public string UsaTributacaoISSQNNfse1 { get; set; }

        /// <summary>
        /// These three also lack JsonProperty and go out under their C# names.
        /// </summary>
        public string SimplesNacional { get; set; }

        public string RegimeApuracaoTributaria { get; set; }

        public string SimplesNacionalAtividade { get; set; }

        [JsonProperty("CodigoNBS")]
        public string CodigoNBS { get; set; }

        [JsonProperty("ValorTotalTributacaoEstadual")]
        public string ValorTotalTributacaoEstadual { get; set; }

        [JsonProperty("ValorTotalTributacaoFederal")]
        public string ValorTotalTributacaoFederal { get; set; }

        [JsonProperty("ValorTotalTributacaoMunicipal")]
        public string ValorTotalTributacaoMunicipal { get; set; }

        [JsonProperty("ValorDescontoCondicional")]
        public string ValorDescontoCondicional { get; set; }

        [JsonProperty("ValorImpostoRetidoServico")]
        public string ValorImpostoRetidoServico { get; set; }

        [JsonProperty("Versao")]
        public string Versao { get; set; }

        [JsonProperty("MotivoCancelamento")]
        public string MotivoCancelamento { get; set; }

        [JsonProperty("CodigoVerificacao")]
        public string CodigoVerificacao { get; set; }

        /// <summary>
        /// Non-nullable int, so it always has a value and defaults to 0 when not set, unlike the
        /// string fields around it.
        /// </summary>
        [JsonProperty("TipoCancelamento")]
        public int TipoCancelamento { get; set; }

        [JsonProperty("NumeroNota")]
        public string NumeroNota { get; set; }

        [JsonProperty("CodigoAutorizacaoEmissao")]
        public string CodigoAutorizacaoEmissao { get; set; }

        [JsonProperty("QuantidadesRps")]
        public string QuantidadesRps { get; set; }

        [JsonProperty("ValorTotalNota")]
        public string ValorTotalNota { get; set; }

        [JsonProperty("IndicadorOperacao")]
        public string IndicadorOperacao { get; set; }

        /// <summary>
        /// Base, rate and value for each IBS and CBS total travel as independent strings; any
        /// consistency between them depends on the code that fills them.
        /// </summary>
        [JsonProperty("TotalValorBaseCbs")]
        public string TotalValorBaseCbs { get; set; }

        [JsonProperty("TotalValorBaseIbsEstadual")]
        public string TotalValorBaseIbsEstadual { get; set; }

        [JsonProperty("TotalValorBaseIbsMunicipal")]
        public string TotalValorBaseIbsMunicipal { get; set; }

        [JsonProperty("TotalValorCbs")]
        public string TotalValorCbs { get; set; }

        [JsonProperty("TotalValorIbsEstadual")]
        public string TotalValorIbsEstadual { get; set; }

        [JsonProperty("TotalAliquotaEfetivaIbsEstadual")]
        public string TotalAliquotaEfetivaIbsEstadual { get; set; }

        [JsonProperty("TotalAliquotaReducaoIbsEstadual")]
        public string TotalAliquotaReducaoIbsEstadual { get; set; }

        [JsonProperty("TotalAliquotaReducaoIbsMunicipal")]
        public string TotalAliquotaReducaoIbsMunicipal { get; set; }

        [JsonProperty("TotalAliquotaReducaoCbs")]
        public string TotalAliquotaReducaoCbs { get; set; }

        [JsonProperty("TotalAliquotaEfetivaIbsMunicipal")]
        public string TotalAliquotaEfetivaIbsMunicipal { get; set; }

        [JsonProperty("TotalAliquotaEfetivaCbs")]
        public string TotalAliquotaEfetivaCbs { get; set; }

        [JsonProperty("TotalValorIbsMunicipal")]
        public string TotalValorIbsMunicipal { get; set; }

        [JsonProperty("CodigoLocalIncidencia")]
        public string CodigoLocalIncidencia { get; set; }

        [JsonProperty("NomeLocalIncidencia")]
        public string NomeLocalIncidencia { get; set; }

        [JsonProperty("TipoOperacao")]
        public string TipoOperacao { get; set; }

        [JsonProperty("IndicadorDestinatario")]
        public string IndicadorDestinatario { get; set; }

        [JsonProperty("TipoEnteGovernamental")]
        public string TipoEnteGovernamental { get; set; }

        [JsonProperty("RedutorGovernamental")]
        public string RedutorGovernamental { get; set; }

        [JsonProperty("TotalValorDiferidoCbs")]
        public string TotalValorDiferidoCbs { get; set; }

        [JsonProperty("TotalValorDiferidoIbsUF")]
        public string TotalValorDiferidoIbsUF { get; set; }

        [JsonProperty("TotalValorDiferidoIbsMunicipal")]
        public string TotalValorDiferidoIbsMunicipal { get; set; }
        
        /// <summary>
        /// The JSON key is ValorLiquido while the property is ValorLiquidoTotalFaturas, so code
        /// reading the raw JSON must use the key.
        /// </summary>
        [JsonProperty("ValorLiquido")]
        public string ValorLiquidoTotalFaturas { get; set; }

        /// <summary>
        /// From here through NBM no JsonProperty is given, so each JSON key equals the C# property
        /// name.
        /// </summary>
        public string ValorDesconto { get; set; }

        public string ValorIRRF { get; set; }

        public string ValorINSS { get; set; }

        public string ValorPIS { get; set; }

        public string ValorCofins { get; set; }

        public string ValorTotalBruto { get; set; }

        public string ValorCsll { get; set; }

        public string ValorIss { get; set; }

        public string ValorIssRetido { get; set; }

        public string NBM { get; set; }

        [JsonProperty("ValorTotalRetencao")]
        public string ValorTotalRetencao { get; set; }

        /// <summary>
        /// These two ISSQN base values also go out under their C# names.
        /// </summary>
        public string ValorBaseCalculoIssqn { get; set; }

        public string ValorCalculoAjusteBaseCalculoIssqn { get; set; }

        /// <summary>
        /// Nested blocks below are optional; a null one stays null in the JSON.
        /// </summary>
        [JsonProperty("IdentificacaoRps")]
        public IdentificacaoRps IdentificacaoRps { get; set; }

        [JsonProperty("Tomador")]
        public Tomador Tomador { get; set; }

        /// <summary>
        /// A list left null serializes as null, while an empty list serializes as an empty array.
        /// </summary>
        [JsonProperty("Servicos")]
        public List<ServicoNotaFiscal> Servicos { get; set; }

        [JsonProperty("IntermediarioServico")]
        public IntermediarioServico IntermediarioServico { get; set; }

        [JsonProperty("Obra")]
        public ObraDto Obra { get; set; }

        [JsonProperty("Evento")]
        public Evento Evento { get; set; }

        [JsonProperty("Deducao")]
        public Deducao Deducao { get; set; }

        [JsonProperty("FormaPagamento")]
        public FormaPagamento FormaPagamento { get; set; }

        [JsonProperty("Faturas")]
        public List<Fatura> Faturas { get; set; }

        /// <summary>
        /// AjusteBaseCalculoIssqn and IbsCbs have no JsonProperty, so their JSON keys are exactly
        /// these C# names.
        /// </summary>
        public AjusteBaseCalculoIssqnDto AjusteBaseCalculoIssqn { get; set; }

        public NFSeIbsCbsDto IbsCbs { get; set; }
    }
}
