/*
 * Internal contract for reading orders after a given id and for updating an order's invoice,
 * status and receipt confirmation. Each call returns a notification handle that holds the result
 * or the failures.
 */
using IntegradorPluggTo.Contracts.NotificatrionHandle;
using IntegradorPluggTo.Enums;

namespace IntegradorPluggTo.Contracts.Order
{
    internal interface IOrderService
    {
        INotificationHandle GetAllOrders(string lastIdFound);
        INotificationHandle UpdateOrderInvoice(object data, string orderId);
        INotificationHandle UpdateOrderStatus(EStatusOrder newStatusOrder, string orderId);
        INotificationHandle UpdateOrderReceiptConfirmation(string orderId, string orderIdMivorio);
    }
}
