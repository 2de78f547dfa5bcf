using System.Collections.Generic;
using System.Windows;
using Caliburn.Micro;

namespace Mivorio.Empresarial.Design
{
    /// <summary>
    /// Opens a WPF screen from the Windows Forms program: the view model is shown as a modal window with the
    /// given title through the bootstrapper's window manager, and the call returns when the window closes,
    /// so the caller reads the view model's results right after.
    /// </summary>
    public static class IntegracaoWindowsForms
    {
        public static void ChamarTela<T>(InteropBootstrapper boot, T viewModel, string titulo)
        {
            boot.Initialize();

            var ajustes = new Dictionary<string, object>
            {
                { nameof(Window.Title), titulo },
                { nameof(Window.WindowStartupLocation), WindowStartupLocation.CenterScreen },
                { nameof(Window.SizeToContent), SizeToContent.WidthAndHeight }
            };

            IoC.Get<IWindowManager>().ShowDialogAsync(viewModel, null, ajustes).GetAwaiter().GetResult();
        }
    }
}
