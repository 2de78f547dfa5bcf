/*
 * Exception that ApiBase throws for 401, 412 and other non-200 answers, carrying their message.
 */
using System;

namespace Mivorio.Empresarial.IntegracaoStone.Entidades.Excecoes
{
    public class ApiRequisicaoExcecao : Exception
    {
        public ApiRequisicaoExcecao() { }
        public ApiRequisicaoExcecao(string message) : base(message) { }
    }
}
