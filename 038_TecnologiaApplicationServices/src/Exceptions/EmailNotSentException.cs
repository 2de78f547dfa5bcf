using System;

namespace Tecnologia.Application.Exceptions
{
    /// <summary>
    /// The server took the connection but the message was not sent; EmailService tries again.
    /// </summary>
    public class EmailNotSentException : Exception
    {
        public EmailNotSentException() : base("O e-mail não foi enviado.")
        {
        }
    }
}
