/*
 * Describes one cost-centre line record: a fixed identifier "N" followed by a CFOP code, a
 * cost-centre code and a percentage, tagged with Indice 1 to 4 for the text generator.
 */
using Mivorio.GeradorArquivoTexto;
using System;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base
{
    public class CentroCusto : ConteudoLinha
    {
        [ValorTexto(Indice = 1)]
        public string Identificador { get; } = "N";

        [ValorTexto(Indice = 2)]
        public string CodigoCFOP { get; set; }

        [ValorNumerico(Indice = 3)]
        public Nullable<int> CodigoCentroCusto { get; set; }

        [ValorDecimal(Indice = 4)]
        public Nullable<decimal> Percentual { get; set; }

        public CentroCusto() : base("", false, false)
        {
        }
    }
}
