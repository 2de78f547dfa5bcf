/*
 * Exception type with parameterless and message constructors that adds nothing beyond the base
 * Exception.
 */
using System;

namespace Mivorio.IntegracaoSyn.Excecoes
{
    public class ApiRequisicaoExcecao : Exception
    {
        public ApiRequisicaoExcecao()
        {
        }

        public ApiRequisicaoExcecao(string message) : base(message)
        {
        }
    }
}
