/*
 * Exception type offering only a parameterless constructor and a message constructor, with no
 * state of its own.
 */
using System;

namespace Mivorio.IntegracaoSyn.Excecoes
{
    public class ApiIndisponivelExcecao : Exception
    {
        public ApiIndisponivelExcecao()
        {
        }

        public ApiIndisponivelExcecao(string message) : base(message)
        {
        }
    }
}
