/*
 * Thrown by BaseApi.ExecutarRequisicao for any status other than 200, with the response body as
 * its message.
 */
using System;

namespace Mivorio.Empresarial.EstruturaBaseApi.Excecoes
{
    public class ApiRequisicaoExcecao : Exception
    {
        public ApiRequisicaoExcecao() : base()
        {

        }

        public ApiRequisicaoExcecao(string message) : base(message)
        {

        }
    }
}
