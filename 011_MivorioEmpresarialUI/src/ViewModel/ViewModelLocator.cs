/*
 * Registers MainViewModel in MVVM Light's default SimpleIoc container on construction and exposes
 * it through Main, which resolves it from that container.
 */
using GalaSoft.MvvmLight.Ioc;

namespace Mivorio.Empresarial.UI.ViewModel
{
    public class ViewModelLocator
    {
        public ViewModelLocator()
        {
            SimpleIoc.Default.Register<MainViewModel>();
        }

        public MainViewModel Main
        {
            get
            {
                // Without a key, SimpleIoc hands back one cached instance, so every read gets the
                // same view model.
                return SimpleIoc.Default.GetInstance<MainViewModel>();
            }
        }

        public static void Cleanup()
        {
        }
    }
}
