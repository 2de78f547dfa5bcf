/*
 * Internal contract that sends product data for a SKU code and returns the outcome as a
 * notification handle.
 */
using IntegradorPluggTo.Contracts.NotificatrionHandle;

namespace IntegradorPluggTo.Contracts.Product
{
    internal interface IProductService
    {
        INotificationHandle ProductIntegrator(object data, string skuCode);
    }
}
