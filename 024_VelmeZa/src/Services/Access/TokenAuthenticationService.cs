/*
 * Obtains an access token by posting a configured access token and identifier to the login
 * endpoint, then returns the AccessToken from the response. Integration clears the notification
 * handle. It then runs ExecuteTokenAuthenticationQuery, which builds the POST through
 * GenerateConfigureRest, sends it through IApiRest and hands the raw content to
 * ProcessApiResponse. Failures are recorded on the notification handle and an empty string is
 * returned. Callers therefore check the handle or the token rather than catching exceptions.
 */
using VelmeZa.Contracts.Request;
using VelmeZa.Entities.Access;
using RestSharp;
using System;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using VelmeZa.ValueObjets;
using VelmeZa.Exceptions;
using VelmeZa.Entities.Request;
using VelmeZa.Utils.Enums;
using VelmeZa.Utils;
using VelmeZa.Contracts.Access;
using VelmeZa.Contracts.NotificationHandle;
using System.Security.Authentication;

namespace VelmeZa.Services.Access
{
    public sealed class TokenAuthenticationService : ITokenAuthenticationService
    {
        private readonly IApiRest _apiRest;
        private readonly INotificationHandle _notification;

        /// <summary>
        /// Both credentials are fixed at construction and sent unchanged on every Integration call;
        /// null is rejected, but an empty value is accepted.
        /// </summary>
        private readonly string _tokenAccess;
        private readonly string _mivorioId;

        public TokenAuthenticationService(IApiRest apiRest, INotificationHandle notification, string tokenAccess, string mivorioId)
        {
            _apiRest = apiRest ?? throw new ArgumentNullException(nameof(apiRest));
            _notification = notification ?? throw new ArgumentNullException(nameof(notification));

            _tokenAccess = tokenAccess ?? throw new ArgumentNullException(nameof(tokenAccess));
            _mivorioId = mivorioId ?? throw new ArgumentNullException(nameof(mivorioId));
        }
        public string Integration()
        {
            // Clearing first makes any failure seen below belong to this call, but it also
            // discards whatever the handle held before.
            _notification.ClearNotification();
            try
            {
                var response = ExecuteTokenAuthenticationQuery();
                // ProcessApiResponse returns null after recording a failure, so either condition
                // leads to an empty string.
                if (_notification.ExistingFailure || ValidatingValues.ExistingValue(response) is false)
                    return string.Empty;

                return response.Dados.AccessToken;
            }
            catch (ExceptionApiRest apiError)
            {
                _notification.AddNotificationFailure("Erro", "URL de integração: " + _apiRest.RetornarUrlIntegracao() 
                    + Environment.NewLine + apiError.Message);
            }
            catch (Exception)
            {
                // Any exception other than ExceptionApiRest lands here with the same fixed text,
                // whatever its cause.
                _notification.AddNotificationFailure("Erro",  "Não foi possível deserializar o retorno.");
            }
            return string.Empty;
        }
        private TokenAuthenticationResponse ExecuteTokenAuthenticationQuery()
        {
            // The server expects the member names Token and MivorioId in the login body.
            var response = _apiRest.ExecuteRequest(GenerateConfigureRest(new { Token = _tokenAccess, MivorioId = _mivorioId}));
            return ProcessApiResponse(response.Content);
        }
        private ConfigureRest GenerateConfigureRest(object data)
        {
            var config = new ConfigureRest(ValidatingValues.GetDescription(Endpoints.Login), Method.POST);
            config.ConfigureJsonObjectCustom(data, ParameterType.RequestBody);
            return config;
        }
        private TokenAuthenticationResponse ProcessApiResponse(string responseContent)
        {
            var response = JsonConvert.DeserializeObject<TokenAuthenticationResponse>(responseContent);

            // A response with Sucesso true but an empty AccessToken is treated as a failure as
            // well.
            if (response.Sucesso && ValidatingValues.ExistingValue(response.Dados.AccessToken))
                return response;

            _notification.AddNotificationFailure("Erro", response.Mensagens);
            return null;
        }
    }
}
