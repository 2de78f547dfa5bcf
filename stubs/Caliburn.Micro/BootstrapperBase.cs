// Stand-in for Caliburn.Micro's WPF platform (Caliburn.Micro.Platform, not served): BootstrapperBase.
using System;

namespace Caliburn.Micro
{
    /// <summary>
    /// Starts the framework once: the platform provider of WPF, then the application's own configuration.
    /// Without an Application of its own (useApplication false) it serves windows opened from another host,
    /// such as a Windows Forms program.
    /// </summary>
    public abstract class BootstrapperBase
    {
        private bool _iniciado;

        /// <param name="useApplication">Whether the bootstrapper runs a WPF Application of its own; the
        /// stand-in never starts one, so the host's Application (or none) is used either way.</param>
        protected BootstrapperBase(bool useApplication = true)
        {
        }

        public void Initialize()
        {
            if (_iniciado)
                return;
            _iniciado = true;

            PlatformProvider.Current = new XamlPlatformProvider();
            IoC.GetInstance = GetInstance;
            Configure();
        }

        protected virtual void Configure()
        {
        }

        /// <summary>The service registered for the type (and key), for the application's container to give.</summary>
        protected virtual object GetInstance(Type service, string key)
        {
            return Activator.CreateInstance(service);
        }
    }
}
