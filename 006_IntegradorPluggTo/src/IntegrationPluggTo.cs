/*
 * Exposes the integration's operations as one entry point: the constructor builds an Autofac
 * container once from the data-access settings, and each method resolves a service from it and
 * delegates unchanged. Services are registered per lifetime scope and resolved from the root
 * container, so repeated calls reach the same service instance, and every service shares one
 * notification object. The order, product and place operations clear that object first, so a
 * handle returned by one of them is reset by the next.
 */
using Autofac;
using IntegradorPluggTo.Contracts.InvoiceXml;
using IntegradorPluggTo.Contracts.NotificatrionHandle;
using IntegradorPluggTo.Contracts.Order;
using IntegradorPluggTo.Contracts.Place;
using IntegradorPluggTo.Contracts.Product;
using IntegradorPluggTo.Entities.Config;
using IntegradorPluggTo.Enums;
using IntegradorPluggTo.Ioc;

namespace IntegradorPluggTo
{
    public sealed class IntegrationPluggTo : LoadAutoFac
    {
        internal readonly IContainer _container;

        public IntegrationPluggTo(DataAccess dataAccess): base(dataAccess)
        {
            // Load reads the settings stored by the base constructor, so it can only run here,
            // after base.
            _container = Load();
        }

        public INotificationHandle ProductIntegrator(object data, string skuCode)
        {
            return _container.Resolve<IProductService>().ProductIntegrator(data, skuCode);
        }

        /// <summary>
        /// With no id, paging starts from the first page.
        /// </summary>
        public INotificationHandle GetAllOrders(string lastIdFound = null)
        {
            return _container.Resolve<IOrderService>().GetAllOrders(lastIdFound);
        }

        public INotificationHandle UpdateOrderInvoice(object data, string orderId)
        {
            return _container.Resolve<IOrderService>().UpdateOrderInvoice(data, orderId);
        }

        public INotificationHandle UpdateOrderStatus(EStatusOrder newStatusOrder, string orderId)
        {
            return _container.Resolve<IOrderService>().UpdateOrderStatus(newStatusOrder, orderId);
        }

        /// <summary>
        /// orderIdMivorio is sent as order_id_mivorio together with receipt = true.
        /// </summary>
        public INotificationHandle UpdateOrderReceiptConfirmation(string orderId, string orderIdMivorio) 
        {
            return _container.Resolve<IOrderService>().UpdateOrderReceiptConfirmation(orderId, orderIdMivorio);
        }

        public INotificationHandle StockIntegrator(object data, string skuCode, string branchCode)
        {
            return _container.Resolve<IPlaceService>().StockIntegrator(data, skuCode, branchCode);
        }

        public INotificationHandle XmlIntegrator(byte[] xml, string namedXml, string orderId, string shipmentId)
        {
            return _container.Resolve<IInvoiceXmlService>().XmlIntegrator(xml, namedXml, orderId, shipmentId);
        }
    }
}
