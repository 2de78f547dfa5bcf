/*
 * Uploads one or more binary files as attachments and reports the resulting attachment data
 * through the notification handle. The one-argument overload first asks the token service for a
 * token. The two-argument overload takes a token the caller already holds, so another service can
 * reuse a single token. The upload is a bearer-authenticated POST with one file part per byte
 * array, and ProcessApiResponse turns the body into Dados or records the server messages as a
 * failure. Exceptions are caught and recorded, so every path returns the notification handle.
 */
using VelmeZa.Entities.Request;
using VelmeZa.Entities.Arquivos;
using Newtonsoft.Json;
using RestSharp;
using System;
using System.Collections.Generic;
using Newtonsoft.Json.Linq;
using VelmeZa.ValueObjets;
using VelmeZa.Utils;
using VelmeZa.Utils.Enums;
using VelmeZa.Exceptions;
using VelmeZa.Contracts.Request;
using VelmeZa.Contracts.NotificationHandle;
using VelmeZa.Contracts.Arquivos;
using VelmeZa.Contracts.Access;

namespace VelmeZa.Services.Arquivos
{
    public class InserirAnexoDocumentoService : IInserirAnexoDocumentoService
    {
        private readonly IApiRest _apiRest;
        private readonly INotificationHandle _notification;
        private readonly ITokenAuthenticationService _tokenService;

        public InserirAnexoDocumentoService(IApiRest apiRest, INotificationHandle notification, ITokenAuthenticationService tokenService)
        {
            _apiRest = apiRest ?? throw new ArgumentNullException(nameof(apiRest));
            _notification = notification ?? throw new ArgumentNullException(nameof(notification));
            _tokenService = tokenService ?? throw new ArgumentNullException(nameof(tokenService));
        }
        public INotificationHandle InserirAnexoDocumento(IReadOnlyCollection<byte[]> files)
        {
            var token = _tokenService.Integration();
            // The early return happens only when a failure is recorded and the token is also
            // empty; in every other case the upload proceeds with whatever token came back.
            if (_notification.ExistingFailure && ValidatingValues.ExistingValue(token) is false)
                return _notification;

            return InserirAnexoDocumento(files, token);
        }
        public INotificationHandle InserirAnexoDocumento(IReadOnlyCollection<byte[]> files, string token)
        {
            try
            {
                var anexo = ExecuteFileUpload(token, files);
                // ProcessApiResponse records failures instead of throwing, so this check keeps its
                // empty Dados from being added as the value.
                if (_notification.ExistingFailure)
                    return _notification;

                _notification.AddNotificationValue(anexo);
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
        private Dados ExecuteFileUpload(string token, IEnumerable<byte[]> files)
        {
            var response = _apiRest.ExecuteRequest(GenerateConfigureRest(token, files));
            return ProcessApiResponse(response.Content);
        }
        private ConfigureRest GenerateConfigureRest(string token, IEnumerable<byte[]> files)
        {
            var config = new ConfigureRest(ValidatingValues.GetDescription(Endpoints.InserirAnexoDocumento), Method.POST);
            config.ConfigureUsingBearerCustom(true);
            config.ConfigureBearerTokenCustom(token);
            config.ConfigureHeaderCustom(new Dictionary<string, string> { { "Content-Type", "application/octet-stream" } });
            // Each part gets a random name built from a new Guid and the detected type; if
            // IdentifyFileType returned pdf, a part would be named like <guid>.pdf. Identical byte
            // arrays therefore still get distinct names, and every part uses the field name
            // Arquivos.
            foreach (var file in files)
                config.ConfigureFileObjectCustom("Arquivos", file, $"{Guid.NewGuid()}.{ValidatingValues.IdentifyFileType(file)}");
            return config;
        }
        private Dados ProcessApiResponse(string responseContent)
        {
            var response = JsonConvert.DeserializeObject<InserirAnexoDocumentoResponse>(responseContent);
            if (response.Sucesso)
                return response.Dados;

            _notification.AddNotificationFailure("Erro", response.Mensagens);
            // An empty Dados is returned rather than null; the caller relies on the failure flag,
            // not on this value.
            return new Dados();
        }
    }
}
