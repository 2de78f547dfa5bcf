/*
 * Exception that carries a message about an invalid support-access configuration.
 */
using System;

namespace Mivorio.Movidesk.Exceptions
{
    public class ConfiguracaoAcessoExcecao : Exception
    {
        public ConfiguracaoAcessoExcecao(string message) : base(message)
        { }
    }
}
