/*
 * Derives MVVM Light's ViewModelBase and adds no state or behaviour of its own.
 */
using GalaSoft.MvvmLight;

namespace Mivorio.Empresarial.UI.ViewModel
{
    public class MainViewModel : ViewModelBase
    {
        public MainViewModel()
        {
            
        }

    }
}
