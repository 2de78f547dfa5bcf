/*
 * Uploads one shipment's invoice XML for an order to the hub and puts the order from the answer
 * into the notification. XmlIntegrator clears the shared notification handle, checks its inputs,
 * asks the token service for a bearer token, then passes a request built by GenerateConfigureRest
 * to Integration. GenerateConfigureRest builds a POST to
 * orders/{orderId}/shipments/{shipmentId}/invoice-xml with the bytes as a file part. Integration
 * runs the request through IApiRest, reads the body as a Result, and records either the order or a
 * failure. Every call returns the same notification instance that the service holds.
 */
using IntegradorPluggTo.Contracts.Access;
using IntegradorPluggTo.Contracts.InvoiceXml;
using IntegradorPluggTo.Contracts.NotificatrionHandle;
using IntegradorPluggTo.Contracts.Request;
using IntegradorPluggTo.Entities.Order;
using VelmeZa.Entities.Request;
using IntegradorPluggTo.Exceptions;
using IntegradorPluggTo.Utils;
using Newtonsoft.Json;
using RestSharp;
using System.Collections.Generic;
using System.Net;

namespace IntegradorPluggTo.Services.InvoiceXml
{
    /// <summary>
    /// Uploads the invoice XML of one shipment of an order to the second hub host, as a file
    /// under the given name.
    /// </summary>
    public sealed class InvoiceXmlService : IInvoiceXmlService
    {
        internal readonly IApiRest _apiRest;
        internal readonly INotificationHandle _notification;
        internal readonly ITokenAuthenticationService _tokenService;

        public InvoiceXmlService(IApiRest apiRest, INotificationHandle notification, ITokenAuthenticationService tokenAuthenticationService)
        {
            _apiRest = apiRest;
            _notification = notification;
            _tokenService = tokenAuthenticationService;
        }

        public INotificationHandle XmlIntegrator(byte[] xml, string namedXml, string orderId, string shipmentId)
        {
            // The notification object is a field that every call returns, so it is cleared first;
            // without this, a failure left from an earlier call would block this upload.
            _notification.ClearNotification();
            // A null byte array, or a name, order id or shipment id that fails ExistingValue,
            // records one failure, and the check below then skips both the token request and the
            // upload.
            if (xml == null || !ValidatingValues.ExistingValue(namedXml) || !ValidatingValues.ExistingValue(orderId) || !ValidatingValues.ExistingValue(shipmentId))
                _notification.AddNotificationFailure("Erro", "Dados necessários não inforamdos.");

            if (!_notification.ExistingFailure)
            {
                var token = _tokenService.Integration();
                // The failure flag is checked again after the token request, and an empty token
                // also stops the upload; in both cases the notification is returned without an
                // upload.
                if (!_notification.ExistingFailure && ValidatingValues.ExistingValue(token)) Integration(GenerateConfigureRest(Method.POST, xml, namedXml, orderId, shipmentId, token));
            }

            return _notification;
        }

        internal ConfigureRest GenerateConfigureRest(Method method, byte[] xml, string namedXml, string orderId, string shipmentId, string token)
        {
            var configureRest = new ConfigureRest($"orders/{orderId}/shipments/{shipmentId}/invoice-xml", method);
            // Both 200 and 201 are accepted as success for this upload.
            configureRest.ConfigureExpectedStatusCustom(new List<HttpStatusCode>() { HttpStatusCode.OK, HttpStatusCode.Created });
            configureRest.ConfigureUsingBearerCustom(true);
            configureRest.ConfigureBearerTokenCustom(token);
            // The bytes go as a file part named "file", with namedXml as its file name, for
            // example "nfe-123.xml" in the tests.
            configureRest.ConfigureFileObjectCustom("file", xml, namedXml);
            return configureRest;
        }

        internal void Integration(ConfigureRest configuration)
        {
            try
            {
                var response = _apiRest.ExecuteRequest(configuration);
                // The answer is read as a Result wrapper; a null result or one without Order
                // records "Nenhum pedido encontrado." instead of a value.
                var order = JsonConvert.DeserializeObject<Result>(response.Content);
                if (order != null && order.Order != null) _notification.AddNotificationValue(order.Order);
                else _notification.AddNotificationFailure("Erro", "Nenhum pedido encontrado.");
            }
            catch (ExceptionApiRest ex)
            {
                // The message of ExceptionApiRest is passed on as it is, while any other
                // exception, such as a body that is not valid JSON, gets a fixed message.
                _notification.AddNotificationFailure("Erro", ex.Message);
            }
            catch
            {
                _notification.AddNotificationFailure("Erro", "Estranho retorno da api PluggTo ao deserializar o retorno do XML.");
            }
        }
    }
}
