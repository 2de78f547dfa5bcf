/*
 * Internal contract that sends stock data for a SKU and branch code and returns the outcome as a
 * notification handle.
 */
using IntegradorPluggTo.Contracts.NotificatrionHandle;

namespace IntegradorPluggTo.Contracts.Place
{
    internal interface IPlaceService
    {
        INotificationHandle StockIntegrator(object data, string skuCode, string branchCode);
    }
}
