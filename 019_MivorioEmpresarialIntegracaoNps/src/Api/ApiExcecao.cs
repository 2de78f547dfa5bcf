/*
 * Exception type the NPS API client throws when it cannot reach the service.
 */
using System;

namespace Mivorio.Empresarial.IntegracaoNps.Api
{
    public class ApiExcecao : Exception
    {
        public ApiExcecao(string mensagem) : base(mensagem)
        {
        }
    }
}
