/*
 * Describes one receivable installment line for NFC-e/CF-e as a ConteudoLinha. It holds the fixed
 * "H" identifier, the title identifier, the duplicate and installment numbers, the due date and
 * the installment value, at Indice 1 to 6.
 */
using Mivorio.GeradorArquivoTexto;
using System;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.NfceCfe
{
    public class ParcelasDuplicatasReceber : ConteudoLinha
    {
        [ValorTexto(Indice = 1)]
        public string Identificador { get; } = "H";

        [ValorTexto(Indice = 2)]
        public string IdentificadorTitulo { get; set; }

        [ValorTexto(Indice = 3)]
        public string NumeroDuplicata { get; set; }

        [ValorTexto(Indice = 4)]
        public string NumeroParcela { get; set; }

        [ValorData(Indice = 5)]
        public DateTime DataVencimento { get; set; }

        [ValorTexto(Indice = 6)]
        public decimal ValorParcela { get; set; }

        /// <summary>
        /// Passes an empty string and two false flags to ConteudoLinha and does nothing else.
        /// </summary>
        public ParcelasDuplicatasReceber() : base(string.Empty, false, false)
        {
        }
    }
}
