/*
 * Carries a failed RestSharp response as an exception, using its body as the message and keeping
 * the response inside the assembly.
 */
using VelmeZa.Services.Request;
using RestSharp;
using System;

namespace VelmeZa.Exceptions
{
    public sealed class ExceptionApiRest : Exception
    {
        internal IRestResponse _response;

        public ExceptionApiRest(IRestResponse response) : base(response.Content)
            => _response = response;
    }
}
