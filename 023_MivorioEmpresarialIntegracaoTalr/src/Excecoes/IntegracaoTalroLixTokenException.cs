/*
 * Raises a token error as an exception, using the error's Descricao as the exception message.
 */
using Mivorio.Empresarial.IntegracaoTalroLix.Entidades;
using System;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Excecoes
{
    public class IntegracaoTalroLixTokenException : Exception
    {
        public IntegracaoTalroLixTokenException(ErroToken erroToken) : base(erroToken.Descricao)
        {
            
        }
    }
}
