/*
 * Thrown by both API classes when a call returns a status other than 200 or a person is missing.
 */
using System;

namespace Mivorio.Movidesk.Exceptions
{
    public class ResponseErroException : Exception
    {
        public ResponseErroException(string message) : base(message)
        {

        }
    }
}
