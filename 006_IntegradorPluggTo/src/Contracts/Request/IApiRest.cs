/*
 * Contract that executes an HTTP request described by a ConfigureRest object and returns the
 * RestSharp response.
 */
using VelmeZa.Entities.Request;
using RestSharp;

namespace IntegradorPluggTo.Contracts.Request
{
    public interface IApiRest
    {
        IRestResponse ExecuteRequest(ConfigureRest configureRest);
    }
}
