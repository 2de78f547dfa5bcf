/*
 * Exception that ApiBase throws when no response arrives or the API answers 500.
 */
using System;

namespace Mivorio.Empresarial.IntegracaoStone.Entidades.Excecoes
{
    public class ApiIndisponivelExcecao : Exception
    {
        public ApiIndisponivelExcecao() { }
        public ApiIndisponivelExcecao(string message) : base(message) { }
    }
}
