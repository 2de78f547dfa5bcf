/*
 * Registers a document together with its attachments in two steps that share one token. It gets a
 * token and uploads the DTO's Arquivos through the attachment service's token-taking overload. It
 * then copies the returned AnexoId onto the DTO and posts the DTO to the document-registration
 * endpoint for the client user. The registration result, or a failure, is recorded on this
 * service's notification handle, which is returned on every path. Exceptions from any step are
 * caught and recorded by type.
 */
using VelmeZa.Contracts.Access;
using VelmeZa.Contracts.Arquivos;
using VelmeZa.Contracts.Edoc;
using VelmeZa.Contracts.NotificationHandle;
using VelmeZa.Contracts.Request;
using VelmeZa.Dto.Edoc;
using VelmeZa.Entities.Edoc;
using VelmeZa.Entities.Request;
using VelmeZa.Exceptions;
using VelmeZa.Utils;
using VelmeZa.Utils.Enums;
using Newtonsoft.Json;
using RestSharp;
using System;
using System.Collections.Generic;
using System.Net;

namespace VelmeZa.Services.Edoc
{
    internal class CadastrarDocumentoComAnexoService : ICadastrarDocumentoComAnexoService
    {
        private readonly IApiRest _apiRest;
        private readonly INotificationHandle _notification;
        private readonly ITokenAuthenticationService _tokenService;
        private readonly IInserirAnexoDocumentoService _inserirAnexoService;

        public CadastrarDocumentoComAnexoService(IApiRest apiRest, INotificationHandle notification, ITokenAuthenticationService tokenService, IInserirAnexoDocumentoService inserirAnexoService)
        {
            _apiRest = apiRest ?? throw new ArgumentNullException(nameof(apiRest));
            _notification = notification ?? throw new ArgumentNullException(nameof(notification));
            _tokenService = tokenService ?? throw new ArgumentNullException(nameof(tokenService));
            _inserirAnexoService = inserirAnexoService ?? throw new ArgumentNullException(nameof(inserirAnexoService));
        }
        public INotificationHandle CadastrarDocumentoComAnexo(CadastrarDocumentoComAnexoDto cadastrarDocumento)
        {
            try
            {
                var token = _tokenService.Integration();
                if (_notification.ExistingFailure && ValidatingValues.ExistingValue(token) is false)
                    return _notification;

                var anexos = _inserirAnexoService.InserirAnexoDocumento(cadastrarDocumento.Arquivos, token);
                // When the upload fails, the attachment service's own handle is returned, so its
                // messages reach the caller unchanged.
                if (anexos.ExistingFailure)
                    return anexos;

                // The handle's Value is cast to the attachment Dados type that the upload adds.
                // Any other value type would throw InvalidCastException, which is caught below as
                // a general error.
                cadastrarDocumento.AnexoId = ((Entities.Arquivos.Dados)anexos.Value).AnexoId;

                // The handle is cleared only after AnexoId has been read, so the failure check
                // after registration reflects only that step.
                _notification.ClearNotification();

                // The DTO, now carrying AnexoId, is accepted where a CadastrarDocumentoDto is
                // expected and is serialized as the request body.
                var documentoCadastrado = ExecuteDocumentRegistration(token, cadastrarDocumento);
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
        /// <summary>
        /// Posts the document and returns the data of the registered document.
        /// </summary>
        private DadosCadastrarDocumento ExecuteDocumentRegistration(string token, CadastrarDocumentoDto cadastrarDocumento)
        {
            var response = _apiRest.ExecuteRequest(GenerateConfigureRest(token, cadastrarDocumento));
            return ProcessApiResponse(response.Content);
        }
        private ConfigureRest GenerateConfigureRest(string token, CadastrarDocumentoDto cadastrarDocumento)
        {
            // The client user code goes in the path: with CodigoUsuarioCliente 42 the resource is
            // the CadastrarDocumento endpoint description followed by /42/Documentos.
            var config = new ConfigureRest($"{ValidatingValues.GetDescription(Endpoints.CadastrarDocumento)}/{cadastrarDocumento.CodigoUsuarioCliente}/Documentos", Method.POST);
            config.ConfigureUsingBearerCustom(true);
            config.ConfigureBearerTokenCustom(token);
            // Only 201 Created is listed as the expected status for this POST.
            config.ConfigureExpectedStatusCustom(new List<HttpStatusCode>(){HttpStatusCode.Created});
            config.ConfigureJsonObjectCustom(cadastrarDocumento, ParameterType.RequestBody);
            return config;
        }
        private DadosCadastrarDocumento ProcessApiResponse(string responseContent)
        {
            var response = JsonConvert.DeserializeObject<CadastrarDocumentoComAnexoResponse>(responseContent);
            if (response.Sucesso)
                return response.Dados;

            _notification.AddNotificationFailure("Erro Geral", response.Mensagem);
            return new DadosCadastrarDocumento();
        }
    }
}
