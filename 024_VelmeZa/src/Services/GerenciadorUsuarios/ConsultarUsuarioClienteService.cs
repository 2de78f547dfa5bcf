/*
 * Looks up client-user records by e-mail through the REST API and reports the outcome on a shared
 * notification handle. ConsultarUsuarioCliente first gets an integration token. ExecuteUserQuery
 * then builds the GET request with GenerateConfigureRest, sends it through IApiRest.ExecuteRequest
 * and passes the response body to ProcessApiResponse. Results are stored on the handle as its
 * value. API, JSON and any other exceptions are caught and recorded as failures, so the caller
 * gets the handle back on every path.
 */
using VelmeZa.Contracts.Access;
using VelmeZa.Contracts.GerenciadorUsuarios;
using VelmeZa.Contracts.NotificationHandle;
using VelmeZa.Contracts.Request;
using VelmeZa.Entities.GerenciadorUsuarios;
using VelmeZa.Entities.Request;
using VelmeZa.Exceptions;
using VelmeZa.Utils;
using VelmeZa.Utils.Enums;
using VelmeZa.ValueObjets;
using Newtonsoft.Json;
using RestSharp;
using System;
using System.Collections.Generic;

namespace VelmeZa.Services.GerenciadorUsuarios
{

    /// <summary>
    /// Implementa o contrato de <see cref="IConsultarUsuarioClienteService"/>
    /// </summary>
    public class ConsultarUsuarioClienteService : IConsultarUsuarioClienteService
    {

        private readonly IApiRest _apiRest;

        private readonly INotificationHandle _notification;

        private readonly ITokenAuthenticationService _tokenService;

        public ConsultarUsuarioClienteService(IApiRest apiRest, INotificationHandle notification, ITokenAuthenticationService tokenService)
        {
            // Each dependency is required, so a null one fails construction at once rather than at
            // the first query.
            _apiRest = apiRest ?? throw new ArgumentNullException(nameof(apiRest));
            _notification = notification ?? throw new ArgumentNullException(nameof(notification));
            _tokenService = tokenService ?? throw new ArgumentNullException(nameof(tokenService));
        }

        /// <summary>
        /// Consulta os dados do usuario cliente.
        /// </summary>
        public INotificationHandle ConsultarUsuarioCliente(string email)
        {
            try
            {
                var token = _tokenService.Integration();

                if (_notification.ExistingFailure && !ValidatingValues.ExistingValue(token))
                    return _notification;

                // When the API reports Sucesso as false, ProcessApiResponse records a failure and
                // yields an empty list, so the check below catches that case before any value is
                // stored.
                var dados = ExecuteUserQuery(token, email);

                if (_notification.ExistingFailure)
                    return _notification;

                _notification.AddNotificationValue(dados);
            }
            catch (ExceptionApiRest ex)
            {
                // ExecuteRequest raises ExceptionApiRest when the HTTP status is not one of the
                // configuration's expected statuses.
                _notification.AddNotificationFailure("Erro na API", ex.Message);
            }
            catch (JsonException ex)
            {
                // A malformed body raises this from JsonConvert in ProcessApiResponse, before any
                // value is stored.
                _notification.AddNotificationFailure("Erro de Serialização", ex.Message);
            }
            catch (Exception ex)
            {
                _notification.AddNotificationFailure("Erro Geral", ex.Message);
            }

            return _notification;
        }

        /// <summary>
        /// Executa a chamada para consulta de usuario na API.
        /// </summary>
        /// <param name="token">Token de autenticação.</param>
        private IEnumerable<DadosUsuarioCliente> ExecuteUserQuery(string token, string email)
        {
            // Configurações da Request.
            var configuration = GenerateConfigureRest(token, email);

            // Chamada da API.
            var consulta = _apiRest.ExecuteRequest(configuration);

            // Trata a resposta recebida.
            return ProcessApiResponse(consulta.Content);
        }

        /// <summary>
        /// Gera as configurações de requisição.
        /// </summary>
        private ConfigureRest GenerateConfigureRest(string token, string email)
        {
            var configure = new ConfigureRest(Endpoints.UsuarioCliente.GetDescription(), Method.GET);
            // The token is sent as a bearer token and the e-mail as a GetOrPost parameter named
            // email, which RestSharp places in the query string of a GET request.
            configure.ConfigureUsingBearerCustom(true);
            configure.ConfigureBearerTokenCustom(token);
            configure.ConfigureParameterCustom(new RestSharpMultipleParameter("email", email, ParameterType.GetOrPost));
            return configure;
        }

        /// <summary>
        /// Processa a resposta retornada da API.
        /// </summary>
        /// <param name="responseContent">Conteúdo da resposta.</param>
        private IEnumerable<DadosUsuarioCliente> ProcessApiResponse(string responseContent)
        {
            var response = JsonConvert.DeserializeObject<ConsultarUsuarioClienteResponse>(responseContent);
            // On success the Dados list is returned as given. Otherwise the API's Mensagem becomes
            // an "Erro Geral" failure and an empty list is returned, so the caller still gets a
            // non-null sequence.
            if (response.Sucesso)
                return response.Dados;

            _notification.AddNotificationFailure("Erro Geral", response.Mensagem);

            return new List<DadosUsuarioCliente>();
        }

    }
}
