/*
 * Registers a document without attachments. It gets a token, posts the DTO as JSON to the
 * document-registration endpoint with the client user as a query parameter, and records the
 * returned document data on the notification handle. Server-reported failures arrive in the body
 * as Sucesso false with a Mensagem and are recorded as failures. Exceptions raised along the way
 * are caught and recorded by type. The handle is returned on every path, so callers inspect its
 * failure flag instead of catching exceptions.
 */
using VelmeZa.Contracts.Edoc;
using VelmeZa.Contracts.Request;
using VelmeZa.Entities.Request;
using VelmeZa.ValueObjets;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using RestSharp;
using System;
using System.Collections.Generic;
using System.Net;
using VelmeZa.Exceptions;
using VelmeZa.Utils.Enums;
using VelmeZa.Utils;
using VelmeZa.Dto.Edoc;
using VelmeZa.Entities.Edoc;
using VelmeZa.Contracts.NotificationHandle;
using VelmeZa.Contracts.Access;

namespace VelmeZa.Services.Edoc
{
    internal class CadastrarDocumentoService : ICadastrarDocumentoService
    {
        private readonly IApiRest _apiRest;
        private readonly INotificationHandle _notification;
        private readonly ITokenAuthenticationService _tokenService;

        public CadastrarDocumentoService(IApiRest apiRest, INotificationHandle notification, ITokenAuthenticationService tokenService)
        {
            _apiRest = apiRest ?? throw new ArgumentNullException(nameof(apiRest));
            _notification = notification ?? throw new ArgumentNullException(nameof(notification));
            _tokenService = tokenService ?? throw new ArgumentNullException(nameof(tokenService));
        }
        public INotificationHandle CadastrarDocumento(CadastrarDocumentoDto cadastrarDocumento)
        {
            try
            {
                var token = _tokenService.Integration();
                // Returns early only when a failure is recorded and the token is also empty.
                if (_notification.ExistingFailure && ValidatingValues.ExistingValue(token) is false)
                    return _notification;

                var documentoCadastrado = ExecuteDocumentRegistration(token, cadastrarDocumento);
                // ProcessApiResponse records a failure instead of throwing, so this check keeps
                // its empty placeholder from being stored as the value.
                if (_notification.ExistingFailure)
                    return _notification;

                _notification.AddNotificationValue(documentoCadastrado);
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
        private DadosCadastrarDocumento ExecuteDocumentRegistration(string token, CadastrarDocumentoDto cadastrarDocumento)
        {
            var response = _apiRest.ExecuteRequest(GenerateConfigureRest(token, cadastrarDocumento));
            return ProcessApiResponse(response.Content);
        }
        private ConfigureRest GenerateConfigureRest(string token, CadastrarDocumentoDto cadastrarDocumento)
        {
            // Unlike the attachment variant, the user code travels as a query string:
            // CodigoUsuarioCliente 42 gives the endpoint description followed by ?UsuarioId=42.
            // The DTO is still sent as the body.
            var config = new ConfigureRest($"{ValidatingValues.GetDescription(Endpoints.CadastrarDocumento)}?UsuarioId={cadastrarDocumento.CodigoUsuarioCliente}", Method.POST);
            config.ConfigureUsingBearerCustom(true);
            config.ConfigureBearerTokenCustom(token);
            config.ConfigureExpectedStatusCustom(new List<HttpStatusCode>(){HttpStatusCode.Created});
            config.ConfigureJsonObjectCustom(cadastrarDocumento, ParameterType.RequestBody);
            return config;
        }
        private DadosCadastrarDocumento ProcessApiResponse(string responseContent)
        {
            var response = JsonConvert.DeserializeObject<CadastrarDocumentoResponse>(responseContent);
            if (response.Sucesso)
                return response.Dados;

            _notification.AddNotificationFailure("Erro Geral", response.Mensagem);
            // An empty DadosCadastrarDocumento stands in for the missing result, and the caller
            // checks the failure flag before storing any value.
            return new DadosCadastrarDocumento();
        }
    }
}
