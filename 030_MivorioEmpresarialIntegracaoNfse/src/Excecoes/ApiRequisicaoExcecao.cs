/*
 * Thrown when no HTTP response arrives, with the transport error text appended to the message.
 */
using System;

namespace Mivorio.Empresarial.IntegracaoNfse.Excecoes
{
    public class ApiRequisicaoExcecao : Exception
    {
        public ApiRequisicaoExcecao(string message) : base(message)
        { }
    }
}
