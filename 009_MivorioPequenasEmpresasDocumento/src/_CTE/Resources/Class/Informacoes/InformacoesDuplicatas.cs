using System;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Informacoes
{
    /// <summary>
    /// One installment of the billing, with its number, due date and amount.
    /// </summary>
    public class InformacoesDuplicatas
    {
        /// <summary>
        /// Número da duplicata.
        /// </summary>
        public string NumeroDuplicata { get; set; }
        /// <summary>
        /// Data de Vencimento.
        /// </summary>
        public DateTime DataVencimento { get; set; }
        /// <summary>
        /// valor da Duplicata.
        /// </summary>
        public decimal ValorDuplicata { get; set; }
        /// <summary>
        /// DataVencimento defaults to DateTime.MinValue and ValorDuplicata to zero.
        /// </summary>
        public InformacoesDuplicatas()
        {

        }

    }
}
