/*
 * Represents one payment of a payable duplicate installment as a ConteudoLinha with thirteen
 * Indice-numbered fields. They are the branch and client CNPJ/CPF, the document and payment dates,
 * the duplicate and installment numbers, the paid, fine, interest and discount amounts, a fixed
 * tariff and an accounting table code.
 */
using Mivorio.GeradorArquivoTexto;
using System;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Duplicata.Pagar
{
    public class DuplicataAPagar : ConteudoLinha
    {
        /// <summary>
        /// Read-only "P", the same at Indice 1 for every instance.
        /// </summary>
        [ValorTexto(Indice = 1)]
        public string Identificador { get; } = "P";

        [ValorTexto(Indice = 2)]
        public string FilialCnpjCpf { get; set; }

        [ValorTexto(Indice = 3)]
        public string ClienteCnpjCpf { get; set; }

        [ValorData(Indice = 4)]
        public DateTime DataDocumentoFiscal { get; set; }

        [ValorNumerico(Indice = 5)]
        public int NumeroDuplicata { get; set; }

        [ValorTexto(Indice = 6)]
        public string NumeroParcela { get; set; }

        [ValorData(Indice = 7)]
        public DateTime DataPagamento { get; set; }

        [ValorDecimal(Indice = 8)]
        public decimal ValorPago { get; set; }

        [ValorDecimal(Indice = 9)]
        public decimal ValorMulta { get; set; }

        [ValorDecimal(Indice = 10)]
        public decimal ValorJuros { get; set; }

        [ValorDecimal(Indice = 11)]
        public decimal ValorDesconto { get; set; }

        /// <summary>
        /// Read-only at 0.00, so no instance can carry a tariff amount.
        /// </summary>
        [ValorDecimal(Indice = 12)]
        public decimal Tarifas { get; } = 0.00m;

        [ValorNumerico(Indice = 13)]
        public int TabelaContabil { get; set; }

        /// <summary>
        /// Has no Valor attribute, so it stays outside the Indice numbering.
        /// </summary>
        public long CodigoLancamento { get; set; }

        public DuplicataAPagar() : base(string.Empty, false, false) { }
    }
}
