/*
 * Queries an external REST resource for NF-e records and XMLs by emission date range and CNPJ,
 * following its pages and returning them through a notification handle. ConsultaNfeRegistroXml
 * validates input, fetches a bearer token and clears the result list. GenerateConfigureRest and
 * GenerateParameters build a POST with form parameters. Integration then requests a page, appends
 * its records to the shared _storageResults list and calls itself for the next page until the
 * current page equals the last. Errors become failure notifications rather than exceptions.
 */
using VelmeZa.Contracts.Access;
using VelmeZa.Contracts.NotificationHandle;
using VelmeZa.Contracts.Q_Drive.ConsultaNfeRegistroXml;
using VelmeZa.Contracts.Request;
using VelmeZa.Entities.Q_Drive.ConsultaNfeRegistroXml;
using VelmeZa.Entities.Request;
using VelmeZa.Exceptions;
using VelmeZa.Utils;
using VelmeZa.ValueObjets;
using Newtonsoft.Json;
using RestSharp;
using System;
using System.Collections.Generic;

namespace VelmeZa.Services.Q_Drive.ConsultaNfeRegistroXml
{
    public class ConsultaNfeRegistroXmlService : IConsultaNfeRegistroXmlService
    {
        internal readonly IApiRest _apiRest;
        internal readonly INotificationHandle _notification;
        internal readonly ITokenAuthenticationService _tokenService;

        /// <summary>
        /// Collects records across every page of one query. It is emptied at the start of each
        /// query and handed to the notification at the end.
        /// </summary>
        internal List<Registro> _storageResults;

        public ConsultaNfeRegistroXmlService(IApiRest apiRest,
                                             INotificationHandle notification,
                                             ITokenAuthenticationService tokenAuthenticationService)
        {
            _apiRest = apiRest;
            _notification = notification;
            _tokenService = tokenAuthenticationService;

            _storageResults = new List<Registro>();
        }

        #region "Methods"
        public INotificationHandle ConsultaNfeRegistroXml(DateTime dataInicio,
                                                          DateTime dataFinal,
                                                          string cnpj)
        {
            // Resets the shared handle so failures or values from an earlier call do not leak into
            // this result.
            _notification.ClearNotification();

            //validations
            if (!ValidatingValues.ExistingValue(cnpj))
                _notification.AddNotificationFailure("Erro", "CNPJ obrigatório!");

            // Stops before any token request when the CNPJ is missing.
            if (_notification.ExistingFailure)
                return _notification;

            var tokenAuthentication = _tokenService.Integration();
            // Drops records from a previous query, since Integration only appends.
            _storageResults.Clear();

            if (!_notification.ExistingFailure && ValidatingValues.ExistingValue(tokenAuthentication))
            {
                Integration(GenerateConfigureRest(Method.POST,
                                                  tokenAuthentication,
                                                  dataInicio,
                                                  dataFinal,
                                                  cnpj));

                // Added even when paging recorded a failure partway, so the caller may get the
                // pages read before the error alongside the failure.
                _notification.AddNotificationValue(_storageResults);
            }

            return _notification;
        }
        #endregion

        #region "Provide objects, responses, and handles integration"
        internal ConfigureRest GenerateConfigureRest(Method method,
                                                     string token,
                                                     DateTime dataInicio,
                                                     DateTime dataFinal,
                                                     string cnpj)
        {
            // Names the remote resource queried, and the request is sent with a bearer token.
            var _configure = new ConfigureRest("ConsultaNfeRegistroseXMLs", method);

            _configure.ConfigureUsingBearerCustom(true);

            _configure.ConfigureBearerTokenCustom(token);

            _configure.ConfigureParameterCustom(GenerateParameters(dataInicio,
                                                                   dataFinal,
                                                                   cnpj));

            return _configure;
        }

        internal List<RestSharpMultipleParameter> GenerateParameters(DateTime dataInicio,
                                                                     DateTime dataFinal,
                                                                     string cnpj)
        {
            // Dates are sent as yyyy-MM-dd, so any time of day is dropped. The CNPJ is reduced to
            // its digits by ExtractNumbers. Manifestacao is listed twice, sending two values under
            // one name.
            return new List<RestSharpMultipleParameter>() {
                new RestSharpMultipleParameter("DataEmissaoInicial", dataInicio.ToString("yyyy-MM-dd"), ParameterType.GetOrPost),
                new RestSharpMultipleParameter("DataEmissaoFinal", dataFinal.ToString("yyyy-MM-dd"),ParameterType.GetOrPost),
                new RestSharpMultipleParameter("InscricoesFederais",ValidatingValues.ExtractNumbers(cnpj),ParameterType.GetOrPost),
                new RestSharpMultipleParameter("Movimento","0",ParameterType.GetOrPost),
                new RestSharpMultipleParameter("Manifestacao","210210",ParameterType.GetOrPost),
                new RestSharpMultipleParameter("Manifestacao","210200",ParameterType.GetOrPost)
            };
        }

        /// <summary>
        /// Fetches one page and recurses once per remaining page, reusing the same configuration so
        /// the token and filters carry over to each request.
        /// </summary>
        internal void Integration(ConfigureRest configuration)
        {
            try
            {
                var _resultRequest = _apiRest.ExecuteRequest(configuration);

                var _objectResult = JsonConvert.DeserializeObject<ConsultaNfeRegistroXmlResponse>(_resultRequest.Content);

                // A reply without dados throws here, which the general catch reports as a
                // deserialization failure.
                if (_objectResult.Dados.Registros.Count > 0)
                {
                    _storageResults.AddRange(_objectResult.Dados.Registros);
                }

                int? _currentPage = _objectResult.Dados.PaginaAtual;
                // A total of 0 counts as one page, so an empty result on page 1 stops. For
                // example, with page 1 of 3 it requests page 2, then page 3, then stops.
                int? _lastPage = _objectResult.Dados.TotalDePaginas == 0 ? 1 : _objectResult.Dados.TotalDePaginas;

                if (_currentPage != _lastPage)
                {
                    _currentPage++;

                    configuration.ConfigureParameterCustom(new RestSharpMultipleParameter("Pagina", _currentPage.ToString(), ParameterType.GetOrPost));

                    Integration(configuration);
                }
            }
            catch (ExceptionApiRest ex)
            {
                // Records the API error message; records gathered from earlier pages remain in
                // _storageResults.
                _notification.AddNotificationFailure("Erro", ex.Message);
            }
            catch
            {
                // Any other exception, such as invalid JSON or a missing data object, is reported
                // with one fixed message.
                _notification.AddNotificationFailure("Erro", "Não foi possivel deserializar o retorno.");
            }
        }
        #endregion
    }
}
