/*
 * Requires each record type to expose a Regex, PadraoIdentificacao, describing its lines.
 */
using System.Text.RegularExpressions;

namespace Mivorio.ArquivosBancarios.Bancos.Unicred.Entidade
{
    public interface IRegistroExpressao
    {
        Regex PadraoIdentificacao { get; }
    }
}
