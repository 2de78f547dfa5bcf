/*
 * Folder-path field built on UserControlBase. The path in Text is typed, or chosen through a
 * folder browser opened by the button or by F5. IsError flags a required path that is blank or
 * does not name an existing directory.
 */
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

using Microsoft.Win32;

namespace Mivorio.Empresarial.UI.Views.UserControls
{
    public partial class ucPasta : UserControlBase
    {
        #region Properties

        #region Text

        /// <summary>
        /// Every assignment revalidates before raising the change notification, so listeners see
        /// IsError already updated.
        /// </summary>
        public override string Text
        {
            get { return (string)GetValue(TextProperty); }
            set
            {
                SetValue(TextProperty, value);
                ValidarPath();
                OnPropertyChanged("Text");
            }
        }

        #endregion Text

        #endregion Properties

        #region Constructs

        public ucPasta()
        {
            InitializeComponent();
        }

        #endregion Constructs

        #region Methods

        private void OnGotFocus(object sender, RoutedEventArgs e)
        {
            txtPasta.Focus();
        }

        protected override void OnLostFocus(object sender, RoutedEventArgs e)
        {
            ValidarPath();
        }

        protected override void OnKeyDown(object sender, KeyEventArgs e)
        {
            base.OnKeyDown(sender, e);

            switch (e.Key)
            {
                case Key.F5:
                    AbrirBuscaDiretorio();
                    break;
                default:
                    break;
            }
        }

        void OnBtnArquivoClick(object sender, RoutedEventArgs e)
        {
            AbrirBuscaDiretorio();
        }

        private void AbrirBuscaDiretorio()
        {
            var dlg = new System.Windows.Forms.FolderBrowserDialog();
            if (dlg.ShowDialog() == System.Windows.Forms.DialogResult.OK)
            {
                Text = dlg.SelectedPath;
                // Replaces the IsError that ValidarPath set through the Text setter with a
                // blank-only check.
                IsError = string.IsNullOrWhiteSpace(Text) && IsRequired;
            }
        }

        /// <summary>
        /// A field that is not required never errors; a required one errors on blank text or a
        /// missing directory.
        /// </summary>
        private void ValidarPath()
        {
            IsError = (IsRequired &&
                (string.IsNullOrWhiteSpace(Text) ||
                !Directory.Exists(Text)));
        }

        #endregion Methods
    }
}
