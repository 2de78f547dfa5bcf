/*
 * Builds the Autofac container that wires the notification holder, the REST client, the token
 * service and seven API services. Each registration is per lifetime scope, so services resolved
 * from one scope share one Notification, one ApiRest and one token service. Every service except
 * the notification holder receives the client, the notification holder and the token service; the
 * document-with-attachment service also receives the attachment service.
 */
using Autofac;
using VelmeZa.Contracts.Access;
using VelmeZa.Contracts.Arquivos;
using VelmeZa.Contracts.Edoc;
using VelmeZa.Contracts.GerenciadorUsuarios;
using VelmeZa.Contracts.NotificationHandle;
using VelmeZa.Contracts.Q_Drive;
using VelmeZa.Contracts.Request;
using VelmeZa.Entities.NotificationHandle;
using VelmeZa.Services.Access;
using VelmeZa.Services.Arquivos;
using VelmeZa.Services.Edoc;
using VelmeZa.Services.GerenciadorUsuarios;
using VelmeZa.Services.Q_Drive;
using VelmeZa.Services.Request;

namespace VelmeZa.Ioc
{
    public class LoadAutoFac
    {
        /// <summary>
        /// This constant is passed to the token service for every container this class builds,
        /// whatever url or mivorioId is given to Load.
        /// </summary>
        private const string TokenAccess = "<token-access>";

        /// <summary>
        /// Each call makes a new builder and an independent container; a url "h" gives the client
        /// base "h/api", and a trailing slash in url would give "h//api".
        /// </summary>
        public IContainer Load(string url, string mivorioId)
        {
            var builder = new ContainerBuilder();

            // Shared per scope, so messages added by one service are seen by the others in that
            // scope, and ClearNotification in one clears them for all.
            builder
                .RegisterType<Notification>()
                .As<INotificationHandle>()
                .InstancePerLifetimeScope();

            // A lambda registration, so the url captured at Load time is used for every ApiRest
            // this container creates.
            builder
                .Register(x => new ApiRest(url + "/api"))
                .As<IApiRest>()
                .InstancePerLifetimeScope();

            // The token service gets the fixed TokenAccess and the mivorioId passed to Load, with
            // the scope's client and notification holder.
            builder.Register(x => new TokenAuthenticationService(x.Resolve<IApiRest>(),
                                                                 x.Resolve<INotificationHandle>(),
                                                                 TokenAccess,
                                                                 mivorioId))
                .As<ITokenAuthenticationService>()
                .InstancePerLifetimeScope();

            // Resolves happen when the service is requested, not at registration, so the order of
            // these registrations does not matter.
            builder.Register(x => new ConsultaRegistroXmlService(x.Resolve<IApiRest>(),
                                                                    x.Resolve<INotificationHandle>(),
                                                                    x.Resolve<ITokenAuthenticationService>()))
                .As<IConsultaRegistroXmlService>()
                .InstancePerLifetimeScope();

            builder.Register(x => new InserirAnexoDocumentoService(x.Resolve<IApiRest>(),
                                                                   x.Resolve<INotificationHandle>(),
                                                                   x.Resolve<ITokenAuthenticationService>()))
                .As<IInserirAnexoDocumentoService>()
                .InstancePerLifetimeScope();

            builder.Register(x => new ConsultarUsuarioEmpresaService(x.Resolve<IApiRest>(),
                                                                     x.Resolve<INotificationHandle>(),
                                                                     x.Resolve<ITokenAuthenticationService>()))
                .As<IConsultarUsuarioEmpresaService>()
                .InstancePerLifetimeScope();

            builder.Register(x => new ConsultarPastasService(x.Resolve<IApiRest>(),
                                                             x.Resolve<INotificationHandle>(),
                                                             x.Resolve<ITokenAuthenticationService>()))
                .As<IConsultarPastasService>()
                .InstancePerLifetimeScope();

            builder.Register(x => new CadastrarDocumentoService(x.Resolve<IApiRest>(),
                                                                x.Resolve<INotificationHandle>(),
                                                                x.Resolve<ITokenAuthenticationService>()))
                .As<ICadastrarDocumentoService>()
                .InstancePerLifetimeScope();

            builder.Register(x => new ConsultarUsuarioClienteService(x.Resolve<IApiRest>(),
                                                                     x.Resolve<INotificationHandle>(),
                                                                     x.Resolve<ITokenAuthenticationService>()))
                .As<IConsultarUsuarioClienteService>()
                .InstancePerLifetimeScope();

            // Resolving the attachment service from the same scope means both services share one
            // token service and one notification list.
            builder.Register(x => new CadastrarDocumentoComAnexoService(x.Resolve<IApiRest>(),
                                                                        x.Resolve<INotificationHandle>(),
                                                                        x.Resolve<ITokenAuthenticationService>(),
                                                                        x.Resolve<IInserirAnexoDocumentoService>()))
                .As<ICadastrarDocumentoComAnexoService>()
                .InstancePerLifetimeScope();

            // A ContainerBuilder can be built only once, which is why each Load call creates its
            // own.
            return builder.Build();
        }
    }
}
