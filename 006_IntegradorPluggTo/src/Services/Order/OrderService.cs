/*
 * Reads and updates orders on the remote API, each public method clearing the shared notification,
 * validating input, fetching a token and then sending one or more requests. Listing walks through
 * pages, appending each page to _storageResults and asking for the next while a full page came
 * back. Updates of invoice, status and receipt confirmation all PUT a JSON body to the order's
 * path and share one response handler. Results and failures are reported through the returned
 * notification, not thrown.
 */
using IntegradorPluggTo.Contracts.Access;
using IntegradorPluggTo.Contracts.NotificatrionHandle;
using IntegradorPluggTo.Contracts.Order;
using IntegradorPluggTo.Contracts.Request;
using IntegradorPluggTo.Entities.Order;
using VelmeZa.Entities.Request;
using IntegradorPluggTo.Enums;
using IntegradorPluggTo.Exceptions;
using IntegradorPluggTo.Utils;
using Newtonsoft.Json;
using RestSharp;
using System.Collections.Generic;
using System.Linq;

namespace IntegradorPluggTo.Services.Order
{
    public sealed class OrderService:IOrderService
    {
        internal readonly IApiRest _apiRest;
        internal readonly INotificationHandle _notification;
        internal readonly ITokenAuthenticationService _tokenService;
        /// <summary>
        /// Results accumulate across pages and are replaced with a new list at the start of each
        /// GetAllOrders call.
        /// </summary>
        public List<Result> _storageResults;
        /// <summary>
        /// Set by GetOrderForPage after each successful page and read by the GetAllOrders loop to
        /// decide whether to fetch another.
        /// </summary>
        public bool _newRequestForOrders = false;
        /// <summary>
        /// Page size sent as the limit parameter; a page of exactly this size is taken to mean more
        /// may follow.
        /// </summary>
        public readonly int _limitResponseForRequest = 100;
        public OrderService(IApiRest apiRest, INotificationHandle notification, ITokenAuthenticationService tokenAuthenticationService)
        {
            _apiRest = apiRest;
            _notification = notification;
            _tokenService = tokenAuthenticationService;
            _storageResults = new List<Result>();
        }

        public INotificationHandle GetAllOrders(string lastIdFound)
        {
            _notification.ClearNotification();
            _storageResults = new List<Result>();

            // One token serves every page of the listing.
            var token = _tokenService.Integration();
            if (!_notification.ExistingFailure && ValidatingValues.ExistingValue(token))
            {
                do
                {
                    // Once results exist, the cursor moves to the last stored order; the first
                    // page starts at the given id.
                    if (_storageResults.Count > 0) lastIdFound = _storageResults.Last().Order.Id;
                    // For example, a first call with "A" requests orders?next=A&limit=100; if that
                    // page ends with order "B", the next one requests orders?next=B&limit=100.
                    GetOrderForPage(GenerateConfigureRestGetOrder(Method.GET, token, lastIdFound == null ? null : $"next={lastIdFound}&"));
                } while (!_notification.ExistingFailure && _newRequestForOrders);

                // The list is added as one value only if at least one order arrived, even when a
                // later page failed, so a caller can get partial results alongside a failure.
                if (_storageResults.Count > 0) _notification.AddNotificationValue(_storageResults);
            }

            return _notification;
        }

        public INotificationHandle UpdateOrderInvoice(object data, string orderId)
        {
            _notification.ClearNotification();
            // A missing body or blank id records a failure and skips the token request entirely.
            if (data == null || !ValidatingValues.ExistingValue(orderId)) _notification.AddNotificationFailure("Erro", "Dados necessários não inforamdos.");

            if (!_notification.ExistingFailure)
            {
                var token = _tokenService.Integration();
                if (!_notification.ExistingFailure && ValidatingValues.ExistingValue(token)) UpdateInvoice(GenerateConfigureRestOrder(Method.PUT, token, orderId, data));
            }

            return _notification;
        }

        public INotificationHandle UpdateOrderStatus(EStatusOrder newStatusOrder, string orderId)
        {
            _notification.ClearNotification();
            if (!ValidatingValues.ExistingValue(orderId)) _notification.AddNotificationFailure("Erro", "Dados necessários não inforamdos.");

            if (!_notification.ExistingFailure)
            {
                var token = _tokenService.Integration();
                // The enum member's name is sent as the status text.
                if (!_notification.ExistingFailure && ValidatingValues.ExistingValue(token)) UpdateInvoice(GenerateConfigureRestOrder(Method.PUT, token, orderId, new { status = newStatusOrder.ToString() }));
            }

            return _notification;
        }

        public INotificationHandle UpdateOrderReceiptConfirmation(string orderId, string orderIdMivorio) 
        {
            _notification.ClearNotification();
            if (!ValidatingValues.ExistingValue(orderId) || !ValidatingValues.ExistingValue(orderIdMivorio)) _notification.AddNotificationFailure("Erro", "Dados necessários não inforamdos.");

            if (!_notification.ExistingFailure)
            {
                var token = _tokenService.Integration();
                if (!_notification.ExistingFailure && ValidatingValues.ExistingValue(token)) UpdateInvoice(GenerateConfigureRestOrder(Method.PUT, token, orderId, new { order_id_mivorio = orderIdMivorio, receipt = true }));
            }

            return _notification;
        }

        /// <summary>
        /// Builds a bearer-authenticated request to orders/{orderId} with data serialized as the
        /// JSON body.
        /// </summary>
        internal ConfigureRest GenerateConfigureRestOrder(Method method, string token, string orderId, object data)
        {
            var configureRest = new ConfigureRest($"orders/{orderId}", method);
            configureRest.ConfigureUsingBearerCustom(true);
            configureRest.ConfigureBearerTokenCustom(token);
            configureRest.ConfigureJsonObjectCustom(data, ParameterType.RequestBody);
            return configureRest;
        }

        internal ConfigureRest GenerateConfigureRestGetOrder(Method method, string token, string lastIdFound = null)
        {
            // With no cursor the path is orders?limit=100; a cursor must already end with "&", as
            // GetAllOrders supplies.
            var configureRest = new ConfigureRest($"orders?{ lastIdFound ?? string.Empty}limit={_limitResponseForRequest}", method);
            configureRest.ConfigureUsingBearerCustom(true);
            configureRest.ConfigureBearerTokenCustom(token);
            return configureRest;
        }


        /// <summary>
        /// Shared by all three update methods: the reply is parsed as a Result and its order
        /// becomes the notification value.
        /// </summary>
        internal void UpdateInvoice(ConfigureRest configuration)
        {
            try
            {
                var response = _apiRest.ExecuteRequest(configuration);
                var order = JsonConvert.DeserializeObject<Result>(response.Content);
                // A reply that deserializes to null fails on this access and is reported by the
                // generic catch.
                if (order.Order != null) _notification.AddNotificationValue(order.Order);
                else _notification.AddNotificationFailure("Erro", "Nenhum pedido encontrado.");
            }
            catch (ExceptionApiRest ex)
            {
                _notification.AddNotificationFailure("Erro", ex.Message);
            }
            catch
            {
                _notification.AddNotificationFailure("Erro", "Estranho retorno da api PluggTo ao deserializar o retorno do faturamento.");
            }
        }
        

        internal void GetOrderForPage(ConfigureRest configuration)
        {
            try
            {
                var response = _apiRest.ExecuteRequest(configuration);
                var orders = JsonConvert.DeserializeObject<Pagination>(response.Content);
                if (orders.Result != null)
                {
                    orders.Result.ForEach(x => _storageResults.Add(x));
                    // For example, Showing 100 with Total 250 asks for another page; Showing 40,
                    // or a full page with Total 1, stops.
                    _newRequestForOrders = orders.Showing == _limitResponseForRequest && orders.Total != 1;
                }
                else _notification.AddNotificationFailure("Erro", "Nenhum pedido encontrado.");
            }
            catch (ExceptionApiRest ex)
            {
                _notification.AddNotificationFailure("Erro", ex.Message);

            }
            catch
            {
                _notification.AddNotificationFailure("Erro", "Estranho retorno da api PluggTo ao deserializar o pedido.");
            }
        }

    }    
}
