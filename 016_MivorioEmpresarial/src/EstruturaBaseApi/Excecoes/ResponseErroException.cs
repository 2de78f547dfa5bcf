using System;

namespace Mivorio.SuporteOnline.Exceptions
{
    /// <summary>An error answer of the online-support API (its message is the answer's); the main window shows it.</summary>
    public class ResponseErroException : Exception
    {
        public ResponseErroException(string mensagem) : base(mensagem)
        {
        }
    }
}
