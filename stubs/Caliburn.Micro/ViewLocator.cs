// Stand-in for Caliburn.Micro's WPF platform (Caliburn.Micro.Platform, not served): ViewLocator.
using System;
using System.Windows;
using System.Windows.Controls;

namespace Caliburn.Micro
{
    /// <summary>
    /// Finds a model's view by the naming convention: the type named like the model with "ViewModel"
    /// turned into "View" (namespace ...ViewModels... into ...Views...), in the model's assembly.
    /// A model with no such view gets a text saying so, as the framework does.
    /// </summary>
    public static class ViewLocator
    {
        public static UIElement LocateForModel(object model, object context = null)
        {
            var tipoModelo = model.GetType();
            var nomeView = tipoModelo.FullName.Replace(".ViewModels.", ".Views.");
            if (nomeView.EndsWith("ViewModel", StringComparison.Ordinal))
                nomeView = nomeView.Substring(0, nomeView.Length - "Model".Length);

            var tipoView = tipoModelo.Assembly.GetType(nomeView);
            if (tipoView == null || !typeof(UIElement).IsAssignableFrom(tipoView))
                return new TextBlock { Text = "Cannot find view for " + tipoModelo.FullName + "." };

            return (UIElement)Activator.CreateInstance(tipoView);
        }
    }
}
