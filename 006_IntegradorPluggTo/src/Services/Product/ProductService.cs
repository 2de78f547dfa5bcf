/*
 * Replaces a product on the remote API by first deleting the SKU and then PUTting the new data
 * under the same code. Input is validated and a token fetched before either request, and the PUT
 * runs only if nothing has failed so far. Results and failures go into the shared notification
 * that the method returns.
 */
using IntegradorPluggTo.Contracts.Access;
using IntegradorPluggTo.Contracts.NotificatrionHandle;
using IntegradorPluggTo.Contracts.Product;
using IntegradorPluggTo.Contracts.Request;
using IntegradorPluggTo.Entities.Product;
using VelmeZa.Entities.Request;
using IntegradorPluggTo.Exceptions;
using IntegradorPluggTo.Utils;
using Newtonsoft.Json;
using RestSharp;
using System.Collections.Generic;
using System.Net;

namespace IntegradorPluggTo.Services.Product
{
    public sealed class ProductService:IProductService
    {
        internal readonly IApiRest _apiRest;
        internal readonly INotificationHandle _notification;
        internal readonly ITokenAuthenticationService _tokenService;

        public ProductService(IApiRest apiRest, INotificationHandle notification, ITokenAuthenticationService tokenAuthenticationService)
        {
            _apiRest = apiRest;
            _notification = notification;
            _tokenService = tokenAuthenticationService;
        }

        public INotificationHandle ProductIntegrator(object data, string skuCode)
        {
            _notification.ClearNotification();

            // Null data or a blank SKU records a failure, skipping the token request and both
            // calls.
            if (data == null || !ValidatingValues.ExistingValue(skuCode))
                _notification.AddNotificationFailure("Erro", "Dados necessários não inforamdos.");

            if (!_notification.ExistingFailure)
            {
                var token = _tokenService.Integration();
                if(!_notification.ExistingFailure && ValidatingValues.ExistingValue(token))
                {
                    // The delete expects only status 200 and carries no data.
                    Delete(GenerateConfigureRest(Method.DELETE, new List<HttpStatusCode>() { HttpStatusCode.OK }, skuCode, null, token));
                    // Skipped when the delete recorded a failure, so the PUT is sent only if the
                    // delete reply had content.
                    if(!_notification.ExistingFailure) Integration(GenerateConfigureRest(Method.PUT, new List<HttpStatusCode>() { HttpStatusCode.OK, HttpStatusCode.Created }, skuCode, data, token));
                }
            }

            return _notification;
        }

        /// <summary>
        /// Builds a bearer-authenticated request to skus/{skuCode} that accepts only the given
        /// status codes.
        /// </summary>
        internal ConfigureRest GenerateConfigureRest(Method method, List<HttpStatusCode> expectedStatus, string skuCode, object data, string token)
        {
            var configureRest = new ConfigureRest($"skus/{skuCode}", method);
            configureRest.ConfigureExpectedStatusCustom(expectedStatus);
            configureRest.ConfigureUsingBearerCustom(true);
            configureRest.ConfigureBearerTokenCustom(token);
            configureRest.ConfigureJsonObjectCustom(data, ParameterType.RequestBody);
            return configureRest;
        }

        /// <summary>
        /// The reply counts as success only if it parses and holds a product; the whole response
        /// becomes the value.
        /// </summary>
        internal void Integration(ConfigureRest configuration)
        {
            try
            {
                var response = _apiRest.ExecuteRequest(configuration);
                var product = JsonConvert.DeserializeObject<ProductResponse>(response.Content);
                if (product != null && product.Product != null) _notification.AddNotificationValue(product);
                else _notification.AddNotificationFailure("Erro", "Nenhum produto encontrado.");
            }
            catch (ExceptionApiRest ex)
            {
                // Carries the response body of an unexpected status.
                _notification.AddNotificationFailure("Erro", ex.Message);
            }
            catch
            {
                // Covers replies that are not valid product JSON.
                _notification.AddNotificationFailure("Erro", "Estranho retorno da api PluggTo ao deserializar produto.");
            }
        }

        internal void Delete(ConfigureRest configuration)
        {
            try
            {   
                var response = _apiRest.ExecuteRequest(configuration);
                // A blank reply body is treated as a failed delete, which stops the PUT in
                // ProductIntegrator.
                if(!ValidatingValues.ExistingValue(response.Content)) _notification.AddNotificationFailure("Erro", "Ocorreu algum erro ao limpar os dados do produto.");
            }
            catch
            {

            }
        }

        }
}
