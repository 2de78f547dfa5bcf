/*
 * Fetches an OAuth access token by posting the configured authorization string as a form-encoded
 * body. Failures are written to the shared notification rather than thrown, and an empty string is
 * returned, so callers check both the notification and the token.
 */
using IntegradorPluggTo.Contracts.Access;
using IntegradorPluggTo.Contracts.NotificatrionHandle;
using IntegradorPluggTo.Contracts.Request;
using VelmeZa.Entities.Request;
using IntegradorPluggTo.Entities.Token;
using IntegradorPluggTo.Exceptions;
using IntegradorPluggTo.Utils;
using VelmeZa.ValueObjets;
using Newtonsoft.Json;
using RestSharp;
using System.Collections.Generic;

namespace IntegradorPluggTo.Services.Access
{
    public sealed class TokenAuthenticationService:ITokenAuthenticationService
    {
        internal readonly string _authorizationString;
        internal readonly IApiRest _apiRest;
        internal readonly INotificationHandle _notification;
        
        public TokenAuthenticationService(IApiRest apiRest, INotificationHandle notification, string authorizationString)
        {
            _apiRest = apiRest;
            _notification = notification;
            _authorizationString = authorizationString;
        }

        /// <summary>
        /// A fresh token is requested on each call; nothing is cached.
        /// </summary>
        public string Integration()
        {
            try
            {
                var response = _apiRest.ExecuteRequest(GenerateConfigureRest());
                var tokenAuthentication = JsonConvert.DeserializeObject<TokenAuthentication>(response.Content);
                // A response that parses but carries a null, empty or whitespace token counts as
                // wrong credentials.
                if (!ValidatingValues.ExistingValue(tokenAuthentication.AccessToken))
                    _notification.AddNotificationFailure("Erro", "Dados de acesso incorretos!");
                else return tokenAuthentication.AccessToken;                
            }
            catch (ExceptionApiRest ex)
            {
                // Raised when the status is not among the expected ones; the message is the
                // response body.
                _notification.AddNotificationFailure("Erro", ex.Message);
            }
            catch
            {
                // Covers invalid JSON and a body that deserializes to null, which fails when the
                // token is read.
                _notification.AddNotificationFailure("Erro", "Estranho retorno da api PluggTo ao deserializar o token.");
            }
            return string.Empty;
        }

        internal ConfigureRest GenerateConfigureRest()
        {
            // The path is relative to the base URL of the client this service was built with.
            var configureRest = new ConfigureRest("oauth/token", Method.POST);
            configureRest.ConfigureHeaderCustom(GenerateCustomHeaders());
            configureRest.ConfigureParameterCustom(new RestSharpMultipleParameter("application/x-www-form-urlencoded", _authorizationString));
            return configureRest;
        }

        internal Dictionary<string, string> GenerateCustomHeaders()
        {            
            return new Dictionary<string, string>()
            {
                { "accept", "application/json" },
                { "Content-Type", "application/x-www-form-urlencoded" }
            };
        }        
    }
}
