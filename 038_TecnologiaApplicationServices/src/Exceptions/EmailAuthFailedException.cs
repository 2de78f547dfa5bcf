using System;

namespace Tecnologia.Application.Exceptions
{
    /// <summary>
    /// The SMTP server could not be reached or refused the connection.
    /// </summary>
    public class EmailAuthFailedException : Exception
    {
        public EmailAuthFailedException(string message) : base(message)
        {
        }
    }
}
