/*
 * Describes one outgoing fiscal document record as a ConteudoLinha. Its fields are properties
 * tagged with a value-kind attribute and an Indice from 1 to 40, in declaration order. Extra
 * attribute settings fine-tune single fields: a date pattern, a precision, skipping string
 * formatting, or left zero padding. The record always begins with the fixed identifier C. The
 * origin and destination state fields cannot be set and stay empty. SaidasIntegracao renders each
 * instance on its own semicolon-separated line.
 */
using Mivorio.GeradorArquivoTexto;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using System;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Saida
{
    public class DocumentoFiscal : ConteudoLinha
    {
        /// <summary>
        /// Read-only and initialised to C, so every document record carries the same tag at Indice
        /// 1.
        /// </summary>
        [ValorTexto(Indice = 1)]
        public string Identificador { get; } = "C";

        [ValorTexto(Indice = 2)]
        public string CodigoEstabelecimento { get; set; }

        [ValorTexto(Indice = 3)]
        public string CodigoFornecedor { get; set; }

        [ValorNumerico(Indice = 4)]
        public int NumeroDocumento { get; set; }

        [ValorNumerico(Indice = 5)]
        public int NumeroFinal { get; set; }

        [ValorTexto(Indice = 6)]
        public string Especie { get; set; }

        [ValorTexto(Indice = 7)]
        public string Serie { get; set; }

        [ValorTexto(Indice = 8)]
        public string Subserie { get; set; }

        /// <summary>
        /// The pattern dd/MM/yyyy gives the day and month as two digits each and a four-digit year,
        /// separated by slashes. This date is nullable, while DataEmissao below is required.
        /// </summary>
        [ValorData(Indice = 9, FormatoData = "dd/MM/yyyy")]
        public DateTime? DataEscrituracao { get; set; }

        [ValorData(Indice = 10, FormatoData = "dd/MM/yyyy")]
        public DateTime DataEmissao { get; set; }

        /// <summary>
        /// Precisao = 2 is set only on the amounts at indices 11 to 15. The optional amounts at 22
        /// to 27 use ValorDecimal without it.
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
        /// IgnorarFormatoString is set on the two electronic keys and on ContribuinteCms, so these
        /// strings are excluded from the usual string formatting.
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
        /// Nullable, like the other amounts up to index 28, so a document may omit any of them.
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
        /// Requests left padding with the character 0 for this number; indices 35, 37 and 39 use
        /// the same setting.
        /// </summary>
        [ValorNumerico(Indice = 33, LadoPad = LadoPad.Esquerda, CaracterPad = '0')]
        public int MeioPagamento { get; set; }

        [ValorTexto(Indice = 34)]
        public int? ModalidadeFrete { get; set; }

        [ValorNumerico(Indice = 35, LadoPad = LadoPad.Esquerda, CaracterPad = '0')]
        public TipoSituacaoDocumentoFiscal CodigoSituacaoDocumentoFiscal { get; set; }

        /// <summary>
        /// Getter-only and initialised to an empty string, so callers cannot set the origin state.
        /// SiglaEstadoDestino at index 38 behaves the same way.
        /// </summary>
        [ValorTexto(Indice = 36)]
        public string SiglaEstadoOrigem { get; } = "";

        [ValorNumerico(Indice = 37, LadoPad = LadoPad.Esquerda, CaracterPad = '0')]
        public int? CodigoRaisOrigem { get; set; }

        [ValorTexto(Indice = 38)]
        public string SiglaEstadoDestino { get; } = "";

        [ValorNumerico(Indice = 39, LadoPad = LadoPad.Esquerda, CaracterPad = '0')]
        public int? CodigoRaisDestino { get; set; }

        /// <summary>
        /// Uses ValorBoleano for the cancelled flag, whereas CabecalhoCupom tags its bool with
        /// ValorTexto.
        /// </summary>
        [ValorBoleano(Indice = 40)]
        public bool Cancelado { get; set; }

        /// <summary>
        /// Carries no value attribute and no Indice, so it is not one of the numbered record
        /// fields.
        /// </summary>
        public long CodigoLancamento { get; set; }

        /// <summary>
        /// Passes an empty string and two false flags to ConteudoLinha, the same arguments
        /// CabecalhoCupom uses.
        /// </summary>
        public DocumentoFiscal() : base("", false, false)
        {

        }

    }
}
