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
    /// <summary>
    /// Facade over the Autofac container built at construction; each public call resolves a service
    /// and returns its notification handle with values or failures.
    /// </summary>
    public sealed class IntegrationPluggTo : LoadAutoFac
    {
        internal readonly IContainer _container;

        public IntegrationPluggTo(DataAccess dataAccess): base(dataAccess)
        {
            // The container is built once per facade instance, so services registered as single
            // instance are shared across all calls on this object.
            _container = Load();
        }

        public INotificationHandle ProductIntegrator(object data, string skuCode)
        {
            var resolve = _container.Resolve<IProductService>();
            return resolve.ProductIntegrator(data, skuCode);
        }

        /// <summary>
        /// A null lastIdFound starts from the first page; a value resumes after that order id.
        /// </summary>
        public INotificationHandle GetAllOrders(string lastIdFound = null)
        {
            var resolve = _container.Resolve<IOrderService>();
            return resolve.GetAllOrders(lastIdFound);
        }

        public INotificationHandle UpdateOrderInvoice(object data, string orderId)
        {
            var resolve = _container.Resolve<IOrderService>();
            return resolve.UpdateOrderInvoice(data, orderId);
        }

        public INotificationHandle UpdateOrderStatus(EStatusOrder newStatusOrder, string orderId)
        {
            var resolve = _container.Resolve<IOrderService>();
            return resolve.UpdateOrderStatus(newStatusOrder, orderId);
        }

        /// <summary>
        /// orderIdMivorio is sent as order_id_mivorio together with receipt = true.
        /// </summary>
        public INotificationHandle UpdateOrderReceiptConfirmation(string orderId, string orderIdMivorio) 
        {
            var resolve = _container.Resolve<IOrderService>();
            return resolve.UpdateOrderReceiptConfirmation(orderId, orderIdMivorio);
        }

        public INotificationHandle StockIntegrator(object data, string skuCode, string branchCode)
        {
            var resolve = _container.Resolve<IPlaceService>();
            return resolve.StockIntegrator(data, skuCode, branchCode);
        }

        public INotificationHandle XmlIntegrator(byte[] xml, string namedXml, string skuCodeOrder, string skuCodeShipment)
        {
            var resolve = _container.Resolve<IInvoiceXmlService>();
            return resolve.XmlIntegrator(xml, namedXml, skuCodeOrder, skuCodeShipment);
        }
    }
}
