using System;
using Caliburn.Micro;

namespace Mivorio.Empresarial.Design
{
    /// <summary>
    /// The Caliburn.Micro bootstrapper of the Windows Forms program (026 frm_Principal.boot): it runs on
    /// the program's own WPF Application, without one of its own, and registers the window manager the
    /// screens are shown with (IntegracaoWindowsForms.ChamarTela).
    /// </summary>
    public class InteropBootstrapper : BootstrapperBase
    {
        private readonly SimpleContainer _container = new SimpleContainer();

        public InteropBootstrapper() : base(false)
        {
        }

        protected override void Configure()
        {
            _container.Singleton<IWindowManager, WindowManager>();
        }

        protected override object GetInstance(Type service, string key)
        {
            return _container.GetInstance(service, key);
        }
    }
}
