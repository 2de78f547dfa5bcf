/*
 * Plain exception that only passes its message to the base Exception.
 */
using System;

namespace Mivorio.Movidesk.Exceptions
{
    public class FalhaAoBuscarUsuarioException : Exception
    {
        public FalhaAoBuscarUsuarioException(string message) : base(message)
        {
        }
    }
}
