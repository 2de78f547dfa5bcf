/*
 * Thrown on non-200 responses. Message holds the first error and RetornoErro holds the last, which
 * are the same text when only one error is returned.
 */
using System;

namespace Mivorio.Empresarial.IntegracaoNfse.Excecoes
{
    public class ApiRetornoExcecao : Exception
    {
        public string RetornoErro { get; set; }
        public ApiRetornoExcecao(string message, string retornoErro) : base(message)
        {
         RetornoErro = retornoErro;
        }
    }
}
