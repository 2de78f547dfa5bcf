/*
 * Thrown by BaseApi.ExecutarRequisicao when a request gets no HTTP status back, meaning the Api
 * could not be reached.
 */
using System;

namespace Mivorio.Empresarial.EstruturaBaseApi.Excecoes
{
    public class ApiIndisponivelExcecao : Exception
    {
        public ApiIndisponivelExcecao() : base()
        {

        }

        public ApiIndisponivelExcecao(string message) : base(message)
        {

        }
    }
}
