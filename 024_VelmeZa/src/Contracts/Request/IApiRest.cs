/*
 * Declares a contract that runs a request described by ConfigureRest and returns RestSharp's
 * IRestResponse, plus a method that returns an integration URL string.
 */
using VelmeZa.Entities.Request;
using RestSharp;

namespace VelmeZa.Contracts.Request;

public interface IApiRest
{
    IRestResponse ExecuteRequest(ConfigureRest configureRest);
    string RetornarUrlIntegracao();
}
