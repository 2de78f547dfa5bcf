/*
 * Wraps a REST response whose status was not expected, using its body as the exception message.
 */
using RestSharp;
using System;

namespace IntegradorPluggTo.Exceptions
{
    public sealed class ExceptionApiRest: Exception
    {
        internal IRestResponse _response;
        public ExceptionApiRest(IRestResponse response) : base(response.Content) 
        {
            _response = response;
        }
    }
}
