/*
 * Sends prepared requests through a RestSharp client bound to one base URL and turns any status
 * outside the request's expected list into an ExceptionApiRest.
 */
using IntegradorPluggTo.Contracts.Request;
using VelmeZa.Entities.Request;
using IntegradorPluggTo.Exceptions;
using RestSharp;
using System.Collections.Generic;
using System.Net;

namespace IntegradorPluggTo.Services.Request
{
    public sealed class ApiRest:IApiRest
    {
        internal readonly RestClient _api;

        public ApiRest(string urlBaseRest)
        {
            _api = new RestClient(urlBaseRest);
        }

        public IRestResponse Execute(RestRequest requisicao)
        {
            return _api.Execute(requisicao);
        }

        public IRestResponse ValidatingResponse(IRestResponse response, List<HttpStatusCode> ExpectedStatus)
        {
            // For example, a 404 against an expected list of 200 and 201 throws, with the body as
            // message.
            if(!ExpectedStatus.Contains(response.StatusCode)) throw new ExceptionApiRest(response);
            return response;
        }

        public IRestResponse ExecuteRequest(ConfigureRest configureRest)
        {
            return ValidatingResponse(Execute(configureRest.RestRequestConfigured), configureRest.ExpectedStatus);
        }
    }
}
