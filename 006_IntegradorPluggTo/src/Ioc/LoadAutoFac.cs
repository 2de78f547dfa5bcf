/*
 * Wires the services into an Autofac container from a DataAccess settings object. Two named REST
 * clients point at the two API base URLs; the product, order and place services use the first, the
 * invoice XML service the second. All services share one notification handle and one token
 * service, which posts credentials through the first client.
 */
using Autofac;
using IntegradorPluggTo.Contracts.Access;
using IntegradorPluggTo.Contracts.InvoiceXml;
using IntegradorPluggTo.Contracts.NotificatrionHandle;
using IntegradorPluggTo.Contracts.Order;
using IntegradorPluggTo.Contracts.Place;
using IntegradorPluggTo.Contracts.Product;
using IntegradorPluggTo.Contracts.Request;
using IntegradorPluggTo.Entities.Config;
using IntegradorPluggTo.Entities.NotificationHandle;
using IntegradorPluggTo.Services.Access;
using IntegradorPluggTo.Services.InvoiceXml;
using IntegradorPluggTo.Services.Order;
using IntegradorPluggTo.Services.Place;
using IntegradorPluggTo.Services.Product;
using IntegradorPluggTo.Services.Request;

namespace IntegradorPluggTo.Ioc
{
    public class LoadAutoFac
    {
        /// <summary>
        /// Holds the URLs, homologation flag and authorization string read while building the
        /// container.
        /// </summary>
        internal readonly DataAccess _dataAccess;

        /// <summary>
        /// Registration names that keep the two IApiRest clients apart; services resolve them by
        /// these names.
        /// </summary>
        internal const string _nameApi1 = "ApiRest1";
        internal const string _nameApi2 = "ApiRest2";

        public LoadAutoFac(DataAccess dataAccess)
        {
            _dataAccess = dataAccess;
        }

        public IContainer Load()
        {
            var containerBuilder = new ContainerBuilder();

            // One notification for the whole container, so failures recorded by the token service
            // are seen by the calling service.
            containerBuilder.RegisterType<Notification>().As<INotificationHandle>().SingleInstance();

            containerBuilder.Register(x => new ApiRest(ValidationHomologationApi1(_dataAccess.Homologation))).As<IApiRest>().InstancePerLifetimeScope()
                .Named<IApiRest>(_nameApi1);

            containerBuilder.Register(x => new ApiRest(ValidationHomologationApi2(_dataAccess.Homologation))).As<IApiRest>().InstancePerLifetimeScope()
                .Named<IApiRest>(_nameApi2);

            // A single instance, built with the first client and the authorization string read
            // when it is first resolved.
            containerBuilder.Register(x => new TokenAuthenticationService(x.ResolveNamed<IApiRest>(_nameApi1), x.Resolve<INotificationHandle>(), _dataAccess.ReturnAuthorizationString())).As<ITokenAuthenticationService>().SingleInstance();

            containerBuilder.Register((x, p) => new ProductService(x.ResolveNamed<IApiRest>(_nameApi1), x.Resolve<INotificationHandle>(), x.Resolve<ITokenAuthenticationService>()))
                .As<IProductService>().InstancePerLifetimeScope();

            containerBuilder.Register((x, p) => new OrderService(x.ResolveNamed<IApiRest>(_nameApi1), x.Resolve<INotificationHandle>(), x.Resolve<ITokenAuthenticationService>()))
                .As<IOrderService>().InstancePerLifetimeScope();

            containerBuilder.Register((x, p) => new PlaceService(x.ResolveNamed<IApiRest>(_nameApi1), x.Resolve<INotificationHandle>(), x.Resolve<ITokenAuthenticationService>()))
                .As<IPlaceService>().InstancePerLifetimeScope();

            containerBuilder.Register((x, p) => new InvoiceXmlService(x.ResolveNamed<IApiRest>(_nameApi2), x.Resolve<INotificationHandle>(), x.Resolve<ITokenAuthenticationService>()))
                .As<IInvoiceXmlService>().InstancePerLifetimeScope();

            // Each call to Load builds a new container with its own single instances.
            return containerBuilder.Build(Autofac.Builder.ContainerBuildOptions.None);
        }

        public string ValidationHomologationApi1(bool homologation)
        {
            // A non-null UrlApi1 wins, even if empty; only null falls back to the built-in default
            // chosen by the homologation flag.
            return _dataAccess.UrlApi1 ?? (homologation ? "https://api.plugg.to/" : "https://api.plugg.to/");
        }

        public string ValidationHomologationApi2(bool homologation)
        {
            return _dataAccess.UrlApi2 ?? (homologation ? "https://api2.plugg.to/" : "https://api2.plugg.to/");
        }
    }
}
