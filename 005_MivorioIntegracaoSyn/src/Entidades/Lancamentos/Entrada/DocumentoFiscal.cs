/*
 * Models one incoming fiscal document line as a ConteudoLinha with thirty-nine Indice-numbered
 * properties. Compared with the Cte version, it adds DataEntrada and three Funrural amounts,
 * limits Complemento by position, and drops NumeroFinal, the SAT/CF-e and history codes, the
 * financial surcharge and ContribuinteCms. It also places Cancelado before ModalidadeFrete.
 * CodigoEntrada sits outside the numbering. The constructor passes an empty string and two false
 * flags to the base.
 */
using Mivorio.GeradorArquivoTexto;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using System;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Entrada
{
    public class DocumentoFiscal : ConteudoLinha
    {
        /// <summary>
        /// Fixed "C" at Indice 1; it is read-only, so callers cannot override it.
        /// </summary>
        [ValorTexto(Indice = 1)]
        public string Identificador { get; } = "C";

        [ValorTexto(Indice = 2)]
        public string CodigoEstabelecimento { get; set; }

        [ValorTexto(Indice = 3)]
        public string CodigoFornecedor { get; set; }

        [ValorNumerico(Indice = 4)]
        public int NumeroDocumento { get; set; }

        [ValorTexto(Indice = 5)]
        public string Especie { get; set; }

        [ValorTexto(Indice = 6)]
        public string Serie { get; set; }

        [ValorTexto(Indice = 7)]
        public string Subserie { get; set; }

        /// <summary>
        /// Only DataEmissao is required. DataEscrituracao and DataEntrada are nullable, and all
        /// three use dd/MM/yyyy, so day 9 of month 11 gives 09/11/YYYY.
        /// </summary>
        [ValorData(Indice = 8, FormatoData = "dd/MM/yyyy")]
        public DateTime? DataEscrituracao { get; set; }

        [ValorData(Indice = 9, FormatoData = "dd/MM/yyyy")]
        public DateTime? DataEntrada { get; set; }

        [ValorData(Indice = 10, FormatoData = "dd/MM/yyyy")]
        public DateTime DataEmissao { get; set; }

        /// <summary>
        /// Indice 11 to 18, covering the IPI and Funrural amounts, declare Precisao = 2. The
        /// optional charges at 23 to 28 do not.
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

        [ValorDecimal(Indice = 16, Precisao = 2)]
        public decimal BaseCalculoFunrural { get; set; }

        [ValorDecimal(Indice = 17, Precisao = 2)]
        public decimal AliquotaFunrural { get; set; }

        [ValorDecimal(Indice = 18, Precisao = 2)]
        public decimal ValorFunrural { get; set; }

        [ValorNumerico(Indice = 19)]
        public int CodigoModeloDocumentoFiscal { get; set; }

        /// <summary>
        /// Both electronic keys set IgnorarFormatoString, unlike the other text fields.
        /// </summary>
        [ValorTexto(Indice = 20, IgnorarFormatoString = true)]
        public string ChaveEletronica { get; set; }

        [ValorTexto(Indice = 21, IgnorarFormatoString = true)]
        public string ChaveEletronicaReferencial { get; set; }

        /// <summary>
        /// Complemento alone declares PosicaoInicial = 1 and PosicaoFinal = 100, a 100-position
        /// span.
        /// </summary>
        [ValorTexto(Indice = 22, PosicaoInicial = 1, PosicaoFinal = 100)]
        public string Complemento { get; set; }

        /// <summary>
        /// Nullable, like the other charges up to Indice 28, so missing discounts, freight, toll,
        /// insurance or other expenses stay null rather than zero.
        /// </summary>
        [ValorDecimal(Indice = 23)]
        public decimal? ValorDesconto { get; set; }

        [ValorDecimal(Indice = 24)]
        public decimal? ValorAbatimentoNaoTributado { get; set; }

        [ValorDecimal(Indice = 25)]
        public decimal? ValorFrete { get; set; }

        [ValorDecimal(Indice = 26)]
        public decimal? ValorPedagio { get; set; }

        [ValorDecimal(Indice = 27)]
        public decimal? ValorSeguro { get; set; }

        [ValorDecimal(Indice = 28)]
        public decimal? ValorOutrasDespesas { get; set; }

        [ValorTexto(Indice = 29)]
        public string EminenteDocumentoFiscal { get; set; }

        [ValorTexto(Indice = 30)]
        public int FinalidadeOperacao { get; set; }

        [ValorNumerico(Indice = 31)]
        public TipoPagamento TipoPagamento { get; set; }

        /// <summary>
        /// MeioPagamento, the situation code and both Rais codes declare CaracterPad '0' with
        /// LadoPad.Esquerda.
        /// </summary>
        [ValorNumerico(Indice = 32, CaracterPad = '0', LadoPad = GeradorArquivoTexto.LadoPad.Esquerda)]
        public int MeioPagamento { get; set; }

        [ValorNumerico(Indice = 33, CaracterPad = '0', LadoPad = GeradorArquivoTexto.LadoPad.Esquerda)]
        public TipoSituacaoDocumentoFiscal CodigoSituacaoDocumentoFiscal { get; set; }

        /// <summary>
        /// Cancelado is at Indice 34, ahead of ModalidadeFrete at 35, whereas the Cte layout puts
        /// it last.
        /// </summary>
        [ValorBoleano(Indice = 34)]
        public bool Cancelado { get; set; }

        [ValorNumerico(Indice = 35)]
        public int? ModalidadeFrete { get; set; }

        /// <summary>
        /// Both state abbreviations are read-only and empty. Only the Rais codes next to them are
        /// settable.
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
        /// CodigoEntrada has no Valor attribute, so it takes no Indice slot.
        /// </summary>
        public int CodigoEntrada { get; set; }

        public DocumentoFiscal() : base(string.Empty, false, false) { }
    }
}
