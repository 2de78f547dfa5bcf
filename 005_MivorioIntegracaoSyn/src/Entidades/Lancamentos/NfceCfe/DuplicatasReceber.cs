/*
 * Holds one receivable line, tagged "G", that pairs a title identifier with a duplicata number as
 * plain strings.
 */
using Mivorio.GeradorArquivoTexto;

#nullable disable
namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.NfceCfe
{
    public class DuplicatasReceber : ConteudoLinha
    {
        [ValorTexto(Indice = 1)]
        public string Identificador { get; } = "G";

        [ValorTexto(Indice = 2)]
        public string IdentificadorTitulo { get; set; }

        [ValorTexto(Indice = 3)]
        public string NumeroDuplicata { get; set; }

        public DuplicatasReceber() : base("") { }
    }
}
