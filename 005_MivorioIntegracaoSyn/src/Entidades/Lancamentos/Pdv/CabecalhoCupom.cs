/*
 * Describes one header record of a point-of-sale coupon as a ConteudoLinha. Each field is a
 * property tagged with a value-kind attribute and an Indice. The Indice values run from 1 to 40 in
 * declaration order without gaps, so a field inserted in the middle needs the following indices
 * renumbered. The first field is the fixed identifier F, and the caller sets all the others.
 */
using Mivorio.GeradorArquivoTexto;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using System;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Pdv
{
    public class CabecalhoCupom : ConteudoLinha
    {
        /// <summary>
        /// Read-only and initialised to F, so every instance carries the same tag at Indice 1.
        /// </summary>
        [ValorTexto(Indice = 1)]
        public string Identificador { get; } = "F";

        [ValorTexto(Indice = 2)]
        public string CodigoEmpresa { get; set; }

        [ValorTexto(Indice = 3)]
        public string CodigoPessoa { get; set; }

        [ValorNumerico(Indice = 4)]
        public int NumeroNf { get; set; }

        [ValorNumerico(Indice = 5)]
        public int NumeroNfFinal { get; set; }

        [ValorTexto(Indice = 6)]
        public string EspecieNf { get; set; }

        [ValorTexto(Indice = 7)]
        public string SerieNf { get; set; }

        [ValorTexto(Indice = 8)]
        public string SubSerieNf { get; set; }

        [ValorData(Indice = 9)]
        public DateTime DataLancamentoFiscal { get; set; }

        /// <summary>
        /// Nullable, unlike DataLancamentoFiscal at Indice 9, so this date may be left absent.
        /// </summary>
        [ValorData(Indice = 10)]
        public DateTime? DataPrestacaoServico { get; set; }

        [ValorNumerico(Indice = 11)]
        public decimal ValorContabil { get; set; }

        [ValorNumerico(Indice = 12)]
        public decimal BaseCalculoIpi { get; set; }

        [ValorNumerico(Indice = 13)]
        public decimal ValorIpi { get; set; }

        [ValorNumerico(Indice = 14)]
        public decimal IsentasIpi { get; set; }

        [ValorNumerico(Indice = 15)]
        public decimal OutrasIpi { get; set; }

        [ValorTexto(Indice = 16)]
        public string CodigoModelo { get; set; }

        [ValorTexto(Indice = 17)]
        public string ChaveNfeSaida { get; set; }

        [ValorTexto(Indice = 18)]
        public string ChaveNfeSaidaReferenciada { get; set; }

        [ValorNumerico(Indice = 19)]
        public int? CodigoSat { get; set; }

        [ValorNumerico(Indice = 20)]
        public int? CodigoHistoricoFiscal { get; set; }

        [ValorTexto(Indice = 21)]
        public string ComplementoHistorico { get; set; }

        [ValorNumerico(Indice = 22)]
        public decimal ValorDesconto { get; set; }

        /// <summary>
        /// Indices 23 to 28 are tagged ValorDecimal, while the amounts at 11 to 15 and 22 are
        /// tagged ValorNumerico. Keep each field's tag when reordering or copying fields.
        /// </summary>
        [ValorDecimal(Indice = 23)]
        public decimal ValorAbatimentoNaoTributado { get; set; }

        [ValorDecimal(Indice = 24)]
        public decimal ValorFrete { get; set; }

        [ValorDecimal(Indice = 25)]
        public decimal ValorPedagio { get; set; }

        [ValorDecimal(Indice = 26)]
        public decimal ValorSeguro { get; set; }

        [ValorDecimal(Indice = 27)]
        public decimal ValorOutrasDespesas { get; set; }

        [ValorDecimal(Indice = 28)]
        public decimal ValorAcrescimoFinanceiro { get; set; }

        [ValorTexto(Indice = 29)]
        public string ContribuinteIcms { get; set; }

        [ValorTexto(Indice = 30)]
        public string EmitenteDocumentoFiscal { get; set; }

        [ValorTexto(Indice = 31)]
        public string FinalidadeOperacao { get; set; }

        /// <summary>
        /// An enum property tagged ValorTexto rather than ValorNumerico.
        /// </summary>
        [ValorTexto(Indice = 32)]
        public TipoPagamento Pagamento { get; set; }

        [ValorTexto(Indice = 33)]
        public string MeioPagamento { get; set; }

        [ValorNumerico(Indice = 34)]
        public int? ModalidadeFrete { get; set; }

        /// <summary>
        /// A nullable enum tagged ValorNumerico, so the situation code may be left unset.
        /// </summary>
        [ValorNumerico(Indice = 35)]
        public TipoSituacaoDocumentoFiscal? CodigoSituacaoDocumentoFiscal { get; set; }

        [ValorTexto(Indice = 36)]
        public string SiglaEstadoOrigem { get; set; } 

        [ValorNumerico(Indice = 37)]
        public int? CodigoMunicipioOrigem { get; set; }

        [ValorTexto(Indice = 38)]
        public string SiglaEstadoDestino { get; set; }

        [ValorNumerico(Indice = 39)]
        public int? SiglaMunipioDestino { get; set; }

        /// <summary>
        /// A bool tagged ValorTexto at the last index; DocumentoFiscal tags its bool with
        /// ValorBoleano instead.
        /// </summary>
        [ValorTexto(Indice = 40)]
        public bool Cancelada { get; set; }

        /// <summary>
        /// Passes an empty string and two false flags to ConteudoLinha, the same arguments
        /// DocumentoFiscal uses.
        /// </summary>
        public CabecalhoCupom() : base("", false, false)
        {

        }

    }
}
