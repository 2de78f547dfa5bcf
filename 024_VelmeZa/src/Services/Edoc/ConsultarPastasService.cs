/*
 * Fetches the list of folders with a bearer-authenticated GET that carries no parameters beyond
 * the token. ConsultarPastas gets a token from the token service and runs the query through
 * ExecuteFolderQuery, GenerateConfigureRest and ProcessApiResponse. The resulting collection is
 * stored as the notification handle's value. Failures reported by the server or raised as
 * exceptions are recorded on the handle, which is returned on every path.
 */
using VelmeZa.Contracts.Edoc;
using VelmeZa.Contracts.Request;
using VelmeZa.Entities.Edoc;
using VelmeZa.Entities.Request;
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

namespace VelmeZa.Services.Edoc
{
    public class ConsultarPastasService : IConsultarPastasService
    {
        private readonly IApiRest _apiRest;
        private readonly INotificationHandle _notification;
        private readonly ITokenAuthenticationService _tokenService;

        public ConsultarPastasService(IApiRest apiRest, INotificationHandle notification, ITokenAuthenticationService tokenService)
        {
            _apiRest = apiRest ?? throw new ArgumentNullException(nameof(apiRest));
            _notification = notification ?? throw new ArgumentNullException(nameof(notification));
            _tokenService = tokenService ?? throw new ArgumentNullException(nameof(tokenService));
        }
        public INotificationHandle ConsultarPastas()
        {
            try
            {
                var token = _tokenService.Integration();
                // The query is skipped only when a failure is recorded and the token is empty at
                // the same time.
                if (_notification.ExistingFailure && ValidatingValues.ExistingValue(token) is false)
                    return _notification;

                var pastaList = ExecuteFolderQuery(token);
                if (_notification.ExistingFailure)
                    return _notification;

                // The response's Dados collection is stored as deserialized, with no copying or
                // filtering.
                _notification.AddNotificationValue(pastaList);
            }
            catch (ExceptionApiRest apiError)
            {
                _notification.AddNotificationFailure("Erro na API", apiError.Message);
            }
            catch (JsonException jsonError)
            {
                // Malformed response JSON surfaces here as a JsonException from DeserializeObject.
                _notification.AddNotificationFailure("Erro de Serialização", jsonError.Message);
            }
            catch (Exception systemError)
            {
                _notification.AddNotificationFailure("Erro Geral", systemError.Message);
            }
            return _notification;
        }
        private IEnumerable<Dados> ExecuteFolderQuery(string token)
        {
            var response = _apiRest.ExecuteRequest(GenerateConfigureRest(token));
            return ProcessApiResponse(response.Content);
        }
        private ConfigureRest GenerateConfigureRest(string token)
        {
            var config = new ConfigureRest(ValidatingValues.GetDescription(Endpoints.ConsultarPasta), Method.GET);
            config.ConfigureUsingBearerCustom(true);
            config.ConfigureBearerTokenCustom(token);
            return config;
        }
        private IEnumerable<Dados> ProcessApiResponse(string responseContent)
        {
            var response = JsonConvert.DeserializeObject<ConsultarPastasResponse>(responseContent);
            if (response.Sucesso)
                return response.Dados;

            // On Sucesso false the server's Mensagem becomes the failure text and an empty list is
            // returned, so this path never yields null.
            _notification.AddNotificationFailure("Erro Geral", response.Mensagem);
            return new List<Dados>();
        }
    }
}
