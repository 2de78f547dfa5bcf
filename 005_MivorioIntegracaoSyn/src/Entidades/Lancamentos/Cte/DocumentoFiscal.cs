/*
 * Models one fiscal document line of the Cte group as a ConteudoLinha. Forty properties numbered
 * by Indice hold establishment and supplier codes, numbering, dates, IPI amounts, electronic keys,
 * optional charges, payment and situation codes, Rais codes and a cancel flag. CodigoLancamento
 * sits outside that numbering. Nullable properties mark fields that may be absent, and get-only
 * ones keep fixed values. The parameterless constructor passes an empty string and two false flags
 * to the base.
 */
using Mivorio.GeradorArquivoTexto;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using System;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Cte
{
    public class DocumentoFiscal : ConteudoLinha
    {
        /// <summary>
        /// Fixed at "C" and read-only, so callers cannot change the value at Indice 1.
        /// </summary>
        [ValorTexto(Indice = 1)]
        public string Identificador { get; } = "C";

        [ValorTexto(Indice = 2)]
        public string CodigoEstabelecimento { get; set; }

        [ValorTexto(Indice = 3)]
        public string CodigoFornecedor { get; set; }

        [ValorNumerico(Indice = 4)]
        public int NumeroDocumento { get; set; }

        /// <summary>
        /// NumeroFinal follows NumeroDocumento at Indice 5. Both are plain ints, so either one is
        /// zero when left unset.
        /// </summary>
        [ValorNumerico(Indice = 5)]
        public int NumeroFinal { get; set; }

        [ValorTexto(Indice = 6)]
        public string Especie { get; set; }

        [ValorTexto(Indice = 7)]
        public string Serie { get; set; }

        [ValorTexto(Indice = 8)]
        public string Subserie { get; set; }

        /// <summary>
        /// DataEscrituracao is nullable while DataEmissao is not. Both use the dd/MM/yyyy pattern,
        /// so the fifth of March of year YYYY gives 05/03/YYYY.
        /// </summary>
        [ValorData(Indice = 9, FormatoData = "dd/MM/yyyy")]
        public DateTime? DataEscrituracao { get; set; }

        [ValorData(Indice = 10, FormatoData = "dd/MM/yyyy")]
        public DateTime DataEmissao { get; set; }

        /// <summary>
        /// The IPI amounts at Indice 11 to 15 declare Precisao = 2, while the optional charges from
        /// Indice 22 onward do not.
        /// </summary>
        [ValorDecimal(Indice = 11, Precisao = 2)]
        public decimal ValorContabil { get; set; }

        [ValorDecimal(Indice = 12, Precisao = 2)]
        public decimal BaseCalculoIpi { get; set; }

        [ValorDecimal(Indice = 13, Precisao = 2)]
        public decimal ValorIpi { get; set; }

        [ValorDecimal(Indice = 14, Precisao = 2)]
        public decimal IsentasIpi { get; set; }

        [ValorDecimal(Indice = 15, Precisao = 2)]
        public decimal OutrasIpi { get; set; }

        [ValorNumerico(Indice = 16)]
        public int CodigoModeloDocumentoFiscal { get; set; }

        /// <summary>
        /// Both electronic keys set IgnorarFormatoString, as ContribuinteCms does at Indice 29.
        /// </summary>
        [ValorTexto(Indice = 17, IgnorarFormatoString = true)]
        public string ChaveEletronica { get; set; }

        [ValorTexto(Indice = 18, IgnorarFormatoString = true)]
        public string ChaveEletronicaReferencial { get; set; }

        [ValorNumerico(Indice = 19)]
        public int? EquipamentoSatCfe { get; set; }

        [ValorNumerico(Indice = 20)]
        public int? CodigoHistoricoObservacao { get; set; }

        [ValorTexto(Indice = 21)]
        public string Complemento { get; set; }

        /// <summary>
        /// Indice 22 to 28 are nullable decimals. A document without a discount, freight, toll,
        /// insurance or other charge can leave them null instead of zero.
        /// </summary>
        [ValorDecimal(Indice = 22)]
        public decimal? ValorDesconto { get; set; }

        [ValorDecimal(Indice = 23)]
        public decimal? ValorAbatimentoNaoTributado { get; set; }

        [ValorDecimal(Indice = 24)]
        public decimal? ValorFrete { get; set; }

        [ValorDecimal(Indice = 25)]
        public decimal? ValorPedagio { get; set; }

        [ValorDecimal(Indice = 26)]
        public decimal? ValorSeguro { get; set; }

        [ValorDecimal(Indice = 27)]
        public decimal? ValorOutrasDespesas { get; set; }

        [ValorNumerico(Indice = 28)]
        public decimal? AcrescimoFinanceiro { get; set; }

        [ValorTexto(Indice = 29, IgnorarFormatoString = true)]
        public string ContribuinteCms { get; set; }

        [ValorTexto(Indice = 30)]
        public string EminenteDocumentoFiscal { get; set; }

        [ValorTexto(Indice = 31)]
        public int FinalidadeOperacao { get; set; }

        [ValorNumerico(Indice = 32)]
        public TipoPagamento TipoPagamento { get; set; }

        /// <summary>
        /// MeioPagamento, CodigoSituacaoDocumentoFiscal and both Rais codes declare CaracterPad '0'
        /// with LadoPad.Esquerda.
        /// </summary>
        [ValorNumerico(Indice = 33, CaracterPad = '0', LadoPad = GeradorArquivoTexto.LadoPad.Esquerda)]
        public int MeioPagamento { get; set; }

        [ValorTexto(Indice = 34)]
        public int? ModalidadeFrete { get; set; }

        [ValorNumerico(Indice = 35, CaracterPad = '0', LadoPad = GeradorArquivoTexto.LadoPad.Esquerda)]
        public TipoSituacaoDocumentoFiscal CodigoSituacaoDocumentoFiscal { get; set; }

        /// <summary>
        /// Both state abbreviations are read-only and set to an empty string. The Rais codes beside
        /// them are settable nullable ints.
        /// </summary>
        [ValorTexto(Indice = 36)]
        public string SiglaEstadoOrigem { get; } = "";

        [ValorNumerico(Indice = 37, CaracterPad = '0', LadoPad = GeradorArquivoTexto.LadoPad.Esquerda)]
        public int? CodigoRaisOrigem { get; set; }

        [ValorTexto(Indice = 38)]
        public string SiglaEstadoDestino { get; } = "";

        [ValorNumerico(Indice = 39, CaracterPad = '0', LadoPad = GeradorArquivoTexto.LadoPad.Esquerda)]
        public int? CodigoRaisDestino { get; set; }

        /// <summary>
        /// Cancelado is the only boolean here. It is marked with ValorBoleano at the last Indice,
        /// 40.
        /// </summary>
        [ValorBoleano(Indice = 40)]
        public bool Cancelado { get; set; }

        /// <summary>
        /// Has no Valor attribute, so it takes no Indice position among the line fields.
        /// </summary>
        public long CodigoLancamento { get; set; }

        public DocumentoFiscal() : base(string.Empty, false, false) { }
    }
}
