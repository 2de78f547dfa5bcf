/*
 * Describes one header line of the NF-e/CFe export, tagged "C", as a plain property bag filled by
 * the caller. Each property pairs a value with an attribute giving its kind (text, number,
 * decimal, date or boolean) and an Indice. The Indice values run from 1 to 40 and each is used
 * once, so every field's number is stated explicitly. Nothing in the class computes or checks a
 * value, and under #nullable disable its strings may be null without warnings.
 */
using Mivorio.GeradorArquivoTexto;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using System;

#nullable disable
namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.NfceCfe
{
    public class CabecalhoDocumentoFiscal : ConteudoLinha
    {
        /// <summary>
        /// Get-only with an initializer, so every header reports "C" and callers cannot change it.
        /// </summary>
        [ValorTexto(Indice = 1)]
        public string Identificador { get; } = "C";

        [ValorTexto(Indice = 2)]
        public string CodigoEmpresa { get; set; }

        [ValorTexto(Indice = 3)]
        public string CodigoPessoa { get; set; }

        /// <summary>
        /// Both are non-nullable ints, so a header built without setting them holds 0 in each.
        /// </summary>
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
        /// Nullable, unlike DataLancamentoFiscal above. The service date may stay unset, while the
        /// posting date always holds a DateTime, which is DateTime.MinValue if never assigned.
        /// </summary>
        [ValorData(Indice = 10)]
        public DateTime? DataPrestacaoServico { get; set; }

        [ValorDecimal(Indice = 11)]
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

        /// <summary>
        /// These codes are int?, so null marks a code the caller did not supply. The decimals
        /// around them hold 0 when unset.
        /// </summary>
        [ValorNumerico(Indice = 19)]
        public int? CodigoSat { get; set; }

        [ValorNumerico(Indice = 20)]
        public int? CodigoHistoricoFiscal { get; set; }

        [ValorTexto(Indice = 21)]
        public string ComplementoHistorico { get; set; }

        [ValorNumerico(Indice = 22)]
        public decimal ValorDesconto { get; set; }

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
        /// TipoPagamento is non-nullable and falls back to the enum's zero value when unset,
        /// whereas the situation code at Indice 35 is nullable.
        /// </summary>
        [ValorNumerico(Indice = 32)]
        public TipoPagamento Pagamento { get; set; }

        [ValorTexto(Indice = 33)]
        public string MeioPagamento { get; set; }

        [ValorNumerico(Indice = 34)]
        public int? ModalidadeFrete { get; set; }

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
        /// The boolean sits at the last index, 40, and defaults to false, so a header reads as not
        /// cancelled unless set.
        /// </summary>
        [ValorBoleano(Indice = 40)]
        public bool Cancelada { get; set; }

        /// <summary>
        /// Parameterless, so the header is created empty and then filled through its setters. Like
        /// every line class in this folder, it passes an empty string to ConteudoLinha.
        /// </summary>
        public CabecalhoDocumentoFiscal() : base("") { }
    }
}
