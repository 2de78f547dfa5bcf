/*
 * Sends stock data for one SKU at one branch to the remote API. The public method validates input,
 * fetches a token, then PUTs the data and stores the parsed reply in the shared notification;
 * failures at any step are recorded there instead of thrown, and later steps are skipped.
 */
using IntegradorPluggTo.Contracts.Access;
using IntegradorPluggTo.Contracts.NotificatrionHandle;
using IntegradorPluggTo.Contracts.Place;
using IntegradorPluggTo.Contracts.Request;
using IntegradorPluggTo.Entities.Place;
using VelmeZa.Entities.Request;
using IntegradorPluggTo.Exceptions;
using IntegradorPluggTo.Utils;
using Newtonsoft.Json;
using RestSharp;

namespace IntegradorPluggTo.Services.Place
{
    public sealed class PlaceService : IPlaceService
    {
        internal readonly IApiRest _apiRest;
        internal readonly INotificationHandle _notification;
        internal readonly ITokenAuthenticationService _tokenService;

        public PlaceService(IApiRest apiRest, INotificationHandle notification, ITokenAuthenticationService tokenAuthenticationService)
        {
            _apiRest = apiRest;
            _notification = notification;
            _tokenService = tokenAuthenticationService;
        }

        public INotificationHandle StockIntegrator(object data, string skuCode, string branchCode)
        {
            _notification.ClearNotification();
            // Null data or a blank SKU or branch code records a failure before any request is
            // made.
            if (data == null || !ValidatingValues.ExistingValue(skuCode) || !ValidatingValues.ExistingValue(branchCode))
                _notification.AddNotificationFailure("Erro", "Dados necessários não inforamdos.");

            if (!_notification.ExistingFailure)
            {
                var token = _tokenService.Integration();
                // Both checks are needed: a failed token fetch records a failure and returns an
                // empty string.
                if (!_notification.ExistingFailure && ValidatingValues.ExistingValue(token)) Integration(GenerateConfigureRest(Method.PUT, skuCode, branchCode, data, token));
            }

            return _notification;
        }

        internal ConfigureRest GenerateConfigureRest(Method method, string skuCode, string branchCode, object data, string token)
        {
            // For example, SKU "X1" and branch "02" give the path places/X1/02.
            var configureRest = new ConfigureRest($"places/{skuCode}/{branchCode}", method);
            configureRest.ConfigureUsingBearerCustom(true);
            configureRest.ConfigureBearerTokenCustom(token);
            configureRest.ConfigureJsonObjectCustom(data, ParameterType.RequestBody);
            return configureRest;
        }

        /// <summary>
        /// Parses the reply as a StockPointResponse; any non-null result becomes the notification
        /// value.
        /// </summary>
        internal void Integration(ConfigureRest configuration)
        {
            try
            {
                var response = _apiRest.ExecuteRequest(configuration);
                var stock = JsonConvert.DeserializeObject<StockPointResponse>(response.Content);
                if (stock != null) _notification.AddNotificationValue(stock);
                else _notification.AddNotificationFailure("Erro", "Não houve retorno da PLuggTo.");
            }
            catch (ExceptionApiRest ex)
            {
                // Unexpected status codes arrive here, with the response body as the message.
                _notification.AddNotificationFailure("Erro", ex.Message);
            }
            catch
            {
                // Other exceptions, such as invalid JSON, are reported with a fixed message.
                _notification.AddNotificationFailure("Erro", "Estranho retorno da api PluggTo ao deserializar produto.");
            }
        }
    }
}
