/*
 * Thrown by SiTef.VerificandoPinPad when the SiTef access library is reported missing.
 */
using System;

namespace Mivorio.TEF.Entidades.Excecoes
{
    public class BibliotecaNaoEncontradaExcecao: Exception
    {
        public BibliotecaNaoEncontradaExcecao(string mensagem)
            :base(mensagem)
        {
        }
    }
}
