using System.Windows;

namespace Mivorio.Empresarial.UI.Views.UserControls
{
    /// <summary>
    /// A labelled text field: Enter moves to the next field and a required field left blank is
    /// marked (UserControlBase).
    /// </summary>
    public partial class ucTexto : UserControlBase
    {
        public override string Text
        {
            get { return (string)GetValue(TextProperty); }
            set
            {
                SetValue(TextProperty, value);
                OnPropertyChanged("Text");
            }
        }

        public ucTexto()
        {
            InitializeComponent();
            if (MaxLength != null)
                txtTexto.MaxLength = MaxLength.Value;
        }

        private void OnGotFocus(object sender, RoutedEventArgs e)
        {
            txtTexto.Focus();
        }
    }
}
