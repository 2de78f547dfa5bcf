/*
 * Declares LerInformacoes returning List<T>. The new() constraint lets implementations create each
 * T, and callers may omit both arguments.
 */
using System.Collections.Generic;
using Mivorio.LeitorArquivo.Enumeradores;

namespace Mivorio.ArquivosBancarios
{
    public interface ILeitorBancario<T> where T : new()
    {
        List<T> LerInformacoes(string identificador = "7",
            TipoIdentificacao tipoIdentificacao = TipoIdentificacao.Caracter);
    }
}
