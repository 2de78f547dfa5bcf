/*
 * Payment method codes for NF-e, each with Portuguese Description text for display; every value is
 * the numeric code itself.
 */
using System.ComponentModel;

namespace Mivorio.Empresarial.TalsaRo.Entidades.Enums
{
    public enum ETipoMeioPagamentoNFe
    {
        /// <summary>
        /// Nenhum (0) has an empty description, so displaying it shows nothing; all the other
        /// members start at 1.
        /// </summary>
        [Description("")]
        Nenhum = 0,
        [Description("Dinheiro")]
        Dinheiro = 1,
        [Description("Cheque")]
        Cheque = 2,
        [Description("Cartão de Crédito")]
        CartaoCredito = 3,
        [Description("Cartão de Débito")]
        CartaoDebito = 4,
        [Description("Cartão da Loja (Private Label)")]
        CartaoLojaPrivateLabel = 5,
        /// <summary>
        /// The numbering jumps from 5 to 10, and later from 24 to 90; values in those gaps are not
        /// defined members.
        /// </summary>
        [Description("Vale Alimentação")]
        ValeAlimentacao = 10,
        [Description("Vale Refeição")]
        ValeRefeicao = 11,
        [Description("Vale Presente")]
        ValePresente = 12,
        [Description("Vale Combustível")]
        ValeCombustivel = 13,
        [Description("Duplicata Mercantil")]
        DuplicataMercantil = 14,
        [Description("Boleto Bancário")]
        BoletoBancario = 15,
        [Description("Depósito Bancário")]
        DepositoBancario = 16,
        /// <summary>
        /// PIX is split across three members (17 dynamic, 20 static, 23 automatic), so any test for
        /// PIX must check all three.
        /// </summary>
        [Description("Pagamento Instantâneo (PIX) - Dinâmico")]
        PixDinamico = 17,
        [Description("TED (Transferência Eletrônica Disponível)")]
        TED = 18,
        [Description("Programa de fidelidade, Cashback, Crédito Virtual")]
        ProgramaFidelidadeCashbackCreditoVirtual = 19,
        [Description("Pagamento Instantâneo (PIX) – Estático")]
        PixEstatico = 20,
        [Description("Crédito em Loja")]
        CreditoLoja = 21,
        [Description("Pagamento Eletrônico não Informado - falha de hardware do sistema emissor")]
        PagamentoEletronicoNaoInformado = 22,
        [Description("Pagamento Instantâneo (PIX) - Automático")]
        PixAutomatico = 23,
        [Description("TEF - \"Book Transfer\"")]
        TEFBookTransfer = 24,
        /// <summary>
        /// The 90s group covers no payment (90), deferred payment (91) and Outros (99).
        /// </summary>
        [Description("Sem pagamento")]
        SemPagamento = 90,
        [Description("Pagamento Posterior")]
        PagamentoPosterior = 91,
        [Description("Outros")]
        Outros = 99,
    }
}
