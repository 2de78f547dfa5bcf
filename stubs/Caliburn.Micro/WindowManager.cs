// Stand-in for Caliburn.Micro's WPF platform (Caliburn.Micro.Platform, not served): IWindowManager and WindowManager.
using System.Collections.Generic;
using System.Reflection;
using System.Threading.Tasks;
using System.Windows;

namespace Caliburn.Micro
{
    public interface IWindowManager
    {
        Task<bool?> ShowDialogAsync(object rootModel, object context = null, IDictionary<string, object> settings = null);
    }

    /// <summary>
    /// Shows a view model as a modal window: its view (ViewLocator) is placed in a Window bound to the model,
    /// the settings are set on the window by property name (Title, SizeToContent...), the model is attached
    /// to the window, activated before it shows and deactivated (closed) when it closes.
    /// </summary>
    public class WindowManager : IWindowManager
    {
        public async Task<bool?> ShowDialogAsync(object rootModel, object context = null, IDictionary<string, object> settings = null)
        {
            var view = ViewLocator.LocateForModel(rootModel, context);
            var janela = view as Window ?? new Window { Content = view, SizeToContent = SizeToContent.WidthAndHeight, WindowStartupLocation = WindowStartupLocation.CenterScreen };
            janela.DataContext = rootModel;

            if (rootModel is IHaveDisplayName nome && !string.IsNullOrEmpty(nome.DisplayName))
                janela.Title = nome.DisplayName;

            if (settings != null)
                foreach (var ajuste in settings)
                    janela.GetType().GetProperty(ajuste.Key, BindingFlags.Public | BindingFlags.Instance)?.SetValue(janela, ajuste.Value);

            (rootModel as IViewAware)?.AttachView(janela, context);

            if (rootModel is IActivate ativavel)
                await ativavel.ActivateAsync();

            janela.Closed += async (s, e) =>
            {
                if (rootModel is IDeactivate desativavel)
                    await desativavel.DeactivateAsync(true);
            };

            return janela.ShowDialog();
        }
    }
}
