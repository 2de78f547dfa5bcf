/*
 * Describes the header line of a duplicate: identifier "G", a fixed title-of-credit code "00" and
 * the duplicate number. The "H" lines in DuplicataParcelaSegmento carry the same two fixed values.
 */
using Mivorio.GeradorArquivoTexto;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base
{
    public class DuplicataSegmento : ConteudoLinha
    {
        [ValorTexto(Indice = 1)]
        public string Identificador { get; } = "G";

        [ValorTexto(Indice = 2)]
        public string TituloCredito { get; } = "00";

        [ValorNumerico(Indice = 3)]
        public int Duplicata { get; set; }

        public DuplicataSegmento() : base("", false, false)
        {
        }
    }
}
