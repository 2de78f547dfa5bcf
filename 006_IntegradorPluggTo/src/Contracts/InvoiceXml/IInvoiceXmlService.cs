/*
 * Internal contract that takes invoice XML bytes, a name, and order and shipment ids, and reports
 * the outcome as a notification handle.
 */
using IntegradorPluggTo.Contracts.NotificatrionHandle;

namespace IntegradorPluggTo.Contracts.InvoiceXml
{
    internal interface IInvoiceXmlService
    {
        INotificationHandle XmlIntegrator(byte[] xml, string namedXml, string orderId, string shipmentId);
    }
}
