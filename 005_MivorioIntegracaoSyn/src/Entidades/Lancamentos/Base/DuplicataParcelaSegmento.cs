/*
 * Describes one instalment line of a duplicate, identifier "H", with a fixed title-of-credit code
 * "00", the duplicate number, the instalment number, the due date and the amount, tagged Indice 1
 * to 6.
 */
using Mivorio.GeradorArquivoTexto;
using System;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base
{
    public class DuplicataParcelaSegmento : ConteudoLinha
    {
        [ValorTexto(Indice = 1)]
        public string Identificador { get; } = "H";

        [ValorTexto(Indice = 2)]
        public string TituloCredito { get; } = "00";

        [ValorNumerico(Indice = 3)]
        public int DuplicatasPagar { get; set; }

        /// <summary>
        /// Sets IgnorarFormatoString, unlike the other text fields of this record.
        /// </summary>
        [ValorTexto(Indice = 4, IgnorarFormatoString = true)]
        public string NumeroParcela { get; set; }

        [ValorData(Indice = 5)]
        public DateTime DataVencimento { get; set; }

        [ValorDecimal(Indice = 6)]
        public decimal ValorParcela { get; set; }

        public DuplicataParcelaSegmento() : base("", false, false)
        {
        }
    }
}
