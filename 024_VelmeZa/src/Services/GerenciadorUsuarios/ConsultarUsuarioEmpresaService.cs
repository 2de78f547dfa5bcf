/*
 * Looks up users by e-mail through a bearer-authenticated GET, passing the address as the email
 * query-string parameter. ConsultarUsuarioEmpresa gets a token, runs the query and stores the
 * returned user collection as the notification handle's value. Server-reported failures and caught
 * exceptions are recorded on the handle instead. The handle is returned on every path, and the
 * caller tells success from failure by its failure flag.
 */
using VelmeZa.Contracts.GerenciadorUsuarios;
using VelmeZa.Contracts.Request;
using VelmeZa.Entities.GerenciadorUsuarios;
using VelmeZa.ValueObjets;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using RestSharp;
using System;
using System.Collections.Generic;
using VelmeZa.Exceptions;
using VelmeZa.Utils.Enums;
using VelmeZa.Utils;
using VelmeZa.Contracts.NotificationHandle;
using VelmeZa.Contracts.Access;
using VelmeZa.Entities.Request;

namespace VelmeZa.Services.GerenciadorUsuarios
{
    public class ConsultarUsuarioEmpresaService : IConsultarUsuarioEmpresaService
    {
        private readonly IApiRest _apiRest;
        private readonly INotificationHandle _notification;
        private readonly ITokenAuthenticationService _tokenService;

        public ConsultarUsuarioEmpresaService(IApiRest apiRest, INotificationHandle notification, ITokenAuthenticationService tokenService)
        {
            _apiRest = apiRest ?? throw new ArgumentNullException(nameof(apiRest));
            _notification = notification ?? throw new ArgumentNullException(nameof(notification));
            _tokenService = tokenService ?? throw new ArgumentNullException(nameof(tokenService));
        }
        /// <summary>
        /// The email is not checked here; whatever is passed, including null or empty, goes to the
        /// query parameter unchanged.
        /// </summary>
        public INotificationHandle ConsultarUsuarioEmpresa(string email)
        {
            try
            {
                var token = _tokenService.Integration();
                // The lookup stops early only when a failure is recorded and the token is also
                // empty.
                if (_notification.ExistingFailure && ValidatingValues.ExistingValue(token) is false)
                    return _notification;

                var userList = ExecuteUserQuery(token, email);
                if (_notification.ExistingFailure)
                    return _notification;

                _notification.AddNotificationValue(userList);
            }
            catch (ExceptionApiRest apiError)
            {
                _notification.AddNotificationFailure("Erro na API", apiError.Message);
            }
            catch (JsonException jsonError)
            {
                _notification.AddNotificationFailure("Erro de Serialização", jsonError.Message);
            }
            catch (Exception systemError)
            {
                _notification.AddNotificationFailure("Erro Geral", systemError.Message);
            }
            return _notification;
        }
        private IEnumerable<Dados> ExecuteUserQuery(string token, string email)
        {
            var response = _apiRest.ExecuteRequest(GenerateConfigureRest(token, email));
            return ProcessApiResponse(response.Content);
        }
        private ConfigureRest GenerateConfigureRest(string token, string email)
        {
            var config = new ConfigureRest(ValidatingValues.GetDescription(Endpoints.UsuarioEmpresa), Method.GET);
            config.ConfigureUsingBearerCustom(true);
            config.ConfigureBearerTokenCustom(token);
            // The address is added as a query-string parameter named email; this GET sends no
            // body.
            config.ConfigureParameterCustom(new RestSharpMultipleParameter("email", email, ParameterType.QueryString));
            return config;
        }
        private IEnumerable<Dados> ProcessApiResponse(string responseContent)
        {
            var response = JsonConvert.DeserializeObject<ConsultarUsuarioEmpresaResponse>(responseContent);
            if (response.Sucesso)
                return response.Dados;

            _notification.AddNotificationFailure("Erro Geral", response.Mensagem);
            // An empty list replaces the result on failure, and the recorded Mensagem carries the
            // reason.
            return new List<Dados>();
        }
    }
}
