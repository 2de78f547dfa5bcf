/*
 * Holds the state of a menu bar as WPF dependency properties, with one Visibility flag and one
 * bool enabled flag for each menu item, so XAML or bindings can set them per screen. Assigning
 * Menu rewrites the enabled flags of Novo, Editar, Excluir, Salvar and Cancelar for the chosen
 * mode. It reads the PermissaoUsuario in PermissoesUsuario to do this, first creating one that
 * allows everything if none is set. Assigning PermissoesUsuario on its own ties Salvar to
 * xIncluir. Both callbacks write MenuSalvarEnabled, so whichever runs last decides it; assign
 * PermissoesUsuario before Menu when the mode's rule for Salvar must hold.
 */
using Mivorio.Empresarial.Dominio.ObjetosDeValor;
using Mivorio.Empresarial.Enumerador;
using System.Windows;
using System.Windows.Controls;


namespace Mivorio.Empresarial.UI.Views.UserControls
{
    /// <summary>
    /// Lógica interna para ucMenu.xaml
    /// </summary>
    public partial class ucMenu : UserControl
    {
        #region Properties

        #region Menu Visibility

        /// <summary>
        /// Each Visibility property is registered under its CLR name, so bindings and styles
        /// address it by that string. Every item except Fechar starts Collapsed, so a screen shows
        /// only the items it switches on.
        /// </summary>
        public static readonly DependencyProperty MenuPesquisarVisibilityProperty =
            DependencyProperty.Register("MenuPesquisarVisibility", typeof(Visibility), typeof(ucMenu), new PropertyMetadata(Visibility.Collapsed));

        public Visibility MenuPesquisarVisibility
        {
            get { return (Visibility)GetValue(MenuPesquisarVisibilityProperty); }
            set { SetValue(MenuPesquisarVisibilityProperty, value); }
        }

        public static readonly DependencyProperty MenuSelecionarVisibilityProperty =
            DependencyProperty.Register("MenuSelecionarVisibility", typeof(Visibility), typeof(ucMenu), new PropertyMetadata(Visibility.Collapsed));

        public Visibility MenuSelecionarVisibility
        {
            get { return (Visibility)GetValue(MenuSelecionarVisibilityProperty); }
            set { SetValue(MenuSelecionarVisibilityProperty, value); }
        }

        public static readonly DependencyProperty MenuInformacaoVisibilityProperty =
            DependencyProperty.Register("MenuInformacaoVisibility", typeof(Visibility), typeof(ucMenu), new PropertyMetadata(Visibility.Collapsed));

        public Visibility MenuInformacaoVisibility
        {
            get { return (Visibility)GetValue(MenuInformacaoVisibilityProperty); }
            set { SetValue(MenuInformacaoVisibilityProperty, value); }
        }

        /// <summary>
        /// Fechar is the only item visible by default, so a menu with nothing configured still
        /// shows this one item.
        /// </summary>
        public static readonly DependencyProperty MenuFecharVisibilityProperty =
            DependencyProperty.Register("MenuFecharVisibility", typeof(Visibility), typeof(ucMenu), new PropertyMetadata(Visibility.Visible));

        public Visibility MenuFecharVisibility
        {
            get { return (Visibility)GetValue(MenuFecharVisibilityProperty); }
            set { SetValue(MenuFecharVisibilityProperty, value); }
        }

        public static readonly DependencyProperty MenuNovoVisibilityProperty =
            DependencyProperty.Register("MenuNovoVisibility", typeof(Visibility), typeof(ucMenu), new PropertyMetadata(Visibility.Collapsed));

        public Visibility MenuNovoVisibility
        {
            get { return (Visibility)GetValue(MenuNovoVisibilityProperty); }
            set { SetValue(MenuNovoVisibilityProperty, value); }
        }

        public static readonly DependencyProperty MenuEditarVisibilityProperty =
            DependencyProperty.Register("MenuEditarVisibility", typeof(Visibility), typeof(ucMenu), new PropertyMetadata(Visibility.Collapsed));

        public Visibility MenuEditarVisibility
        {
            get { return (Visibility)GetValue(MenuEditarVisibilityProperty); }
            set { SetValue(MenuEditarVisibilityProperty, value); }
        }

        public static readonly DependencyProperty MenuExcluirVisibilityProperty =
            DependencyProperty.Register("MenuExcluirVisibility", typeof(Visibility), typeof(ucMenu), new PropertyMetadata(Visibility.Collapsed));

        public Visibility MenuExcluirVisibility
        {
            get { return (Visibility)GetValue(MenuExcluirVisibilityProperty); }
            set { SetValue(MenuExcluirVisibilityProperty, value); }
        }

        public static readonly DependencyProperty MenuSalvarVisibilityProperty =
            DependencyProperty.Register("MenuSalvarVisibility", typeof(Visibility), typeof(ucMenu), new PropertyMetadata(Visibility.Collapsed));

        public Visibility MenuSalvarVisibility
        {
            get { return (Visibility)GetValue(MenuSalvarVisibilityProperty); }
            set { SetValue(MenuSalvarVisibilityProperty, value); }
        }

        public static readonly DependencyProperty MenuCancelarVisibilityProperty =
            DependencyProperty.Register("MenuCancelarVisibility", typeof(Visibility), typeof(ucMenu), new PropertyMetadata(Visibility.Collapsed));

        public Visibility MenuCancelarVisibility
        {
            get { return (Visibility)GetValue(MenuCancelarVisibilityProperty); }
            set { SetValue(MenuCancelarVisibilityProperty, value); }
        }

        public static readonly DependencyProperty MenuLancamentosVisibilityProperty =
            DependencyProperty.Register("MenuLancamentosVisibility", typeof(Visibility), typeof(ucMenu), new PropertyMetadata(Visibility.Collapsed));

        public Visibility MenuLancamentosVisibility
        {
            get { return (Visibility)GetValue(MenuLancamentosVisibilityProperty); }
            set { SetValue(MenuLancamentosVisibilityProperty, value); }
        }

        public static readonly DependencyProperty MenuExecutarVisibilityProperty =
            DependencyProperty.Register("MenuExecutarVisibility", typeof(Visibility), typeof(ucMenu), new PropertyMetadata(Visibility.Collapsed));

        public Visibility MenuExecutarVisibility
        {
            get { return (Visibility)GetValue(MenuExecutarVisibilityProperty); }
            set { SetValue(MenuExecutarVisibilityProperty, value); }
        }

        public static readonly DependencyProperty MenuDesmarcarVisibilityProperty =
            DependencyProperty.Register("MenuDesmarcarVisibility", typeof(Visibility), typeof(ucMenu), new PropertyMetadata(Visibility.Collapsed));

        public Visibility MenuDesmarcarVisibility
        {
            get { return (Visibility)GetValue(MenuDesmarcarVisibilityProperty); }
            set { SetValue(MenuDesmarcarVisibilityProperty, value); }
        }

        public static readonly DependencyProperty MenuMarcarVisibilityProperty =
            DependencyProperty.Register("MenuMarcarVisibility", typeof(Visibility), typeof(ucMenu), new PropertyMetadata(Visibility.Collapsed));

        public Visibility MenuMarcarVisibility
        {
            get { return (Visibility)GetValue(MenuMarcarVisibilityProperty); }
            set { SetValue(MenuMarcarVisibilityProperty, value); }
        }

        public static readonly DependencyProperty MenuDesconciliarVisibilityProperty =
            DependencyProperty.Register("MenuDesconciliarVisibility", typeof(Visibility), typeof(ucMenu), new PropertyMetadata(Visibility.Collapsed));

        public Visibility MenuDesconciliarVisibility
        {
            get { return (Visibility)GetValue(MenuDesconciliarVisibilityProperty); }
            set { SetValue(MenuDesconciliarVisibilityProperty, value); }
        }

        #endregion Menu Visibility

        #region Menu Enabled

        /// <summary>
        /// Enabled flags default to true except Editar, Excluir and Cancelar, which start disabled.
        /// Before any Menu mode is applied, those three are greyed out even when visible.
        /// </summary>
        public static readonly DependencyProperty MenuPesquisarEnabledProperty =
            DependencyProperty.Register("MenuPesquisarEnabled", typeof(bool), typeof(ucMenu), new PropertyMetadata(true));

        public bool MenuPesquisarEnabled
        {
            get { return (bool)GetValue(MenuPesquisarEnabledProperty); }
            set { SetValue(MenuPesquisarEnabledProperty, value); }
        }

        public static readonly DependencyProperty MenuSelecionarEnabledProperty =
            DependencyProperty.Register("MenuSelecionarEnabled", typeof(bool), typeof(ucMenu), new PropertyMetadata(true));

        public bool MenuSelecionarEnabled
        {
            get { return (bool)GetValue(MenuSelecionarEnabledProperty); }
            set { SetValue(MenuSelecionarEnabledProperty, value); }
        }

        public static readonly DependencyProperty MenuInformacaoEnabledProperty =
            DependencyProperty.Register("MenuInformacaoEnabled", typeof(bool), typeof(ucMenu), new PropertyMetadata(true));

        public bool MenuInformacaoEnabled
        {
            get { return (bool)GetValue(MenuInformacaoEnabledProperty); }
            set { SetValue(MenuInformacaoEnabledProperty, value); }
        }

        public static readonly DependencyProperty MenuFecharEnabledProperty =
            DependencyProperty.Register("MenuFecharEnabled", typeof(bool), typeof(ucMenu), new PropertyMetadata(true));

        public bool MenuFecharEnabled
        {
            get { return (bool)GetValue(MenuFecharEnabledProperty); }
            set { SetValue(MenuFecharEnabledProperty, value); }
        }

        public static readonly DependencyProperty MenuNovoEnabledProperty =
            DependencyProperty.Register("MenuNovoEnabled", typeof(bool), typeof(ucMenu), new PropertyMetadata(true));

        public bool MenuNovoEnabled
        {
            get { return (bool)GetValue(MenuNovoEnabledProperty); }
            set { SetValue(MenuNovoEnabledProperty, value); }
        }

        /// <summary>
        /// Starts false; only the Excluir mode can turn it on, and then only when xAlterar is true.
        /// </summary>
        public static readonly DependencyProperty MenuEditarEnabledProperty =
            DependencyProperty.Register("MenuEditarEnabled", typeof(bool), typeof(ucMenu), new PropertyMetadata(false));

        public bool MenuEditarEnabled
        {
            get { return (bool)GetValue(MenuEditarEnabledProperty); }
            set { SetValue(MenuEditarEnabledProperty, value); }
        }

        /// <summary>
        /// Starts false; only the Editar mode turns it on, following xExcluir.
        /// </summary>
        public static readonly DependencyProperty MenuExcluirEnabledProperty =
            DependencyProperty.Register("MenuExcluirEnabled", typeof(bool), typeof(ucMenu), new PropertyMetadata(false));

        public bool MenuExcluirEnabled
        {
            get { return (bool)GetValue(MenuExcluirEnabledProperty); }
            set { SetValue(MenuExcluirEnabledProperty, value); }
        }

        /// <summary>
        /// Starts true, but both the Menu callback and the PermissoesUsuario callback overwrite it,
        /// so its effective value is usually set by them.
        /// </summary>
        public static readonly DependencyProperty MenuSalvarEnabledProperty =
            DependencyProperty.Register("MenuSalvarEnabled", typeof(bool), typeof(ucMenu),
                                        new PropertyMetadata(true));

        public bool MenuSalvarEnabled
        {
            get { return (bool)GetValue(MenuSalvarEnabledProperty); }
            set { SetValue(MenuSalvarEnabledProperty, value); }
        }

        /// <summary>
        /// Starts false; only the Editar mode can enable it, following xAlterar.
        /// </summary>
        public static readonly DependencyProperty MenuCancelarEnabledProperty =
            DependencyProperty.Register("MenuCancelarEnabled", typeof(bool), typeof(ucMenu), new PropertyMetadata(false));

        public bool MenuCancelarEnabled
        {
            get { return (bool)GetValue(MenuCancelarEnabledProperty); }
            set { SetValue(MenuCancelarEnabledProperty, value); }
        }

        public static readonly DependencyProperty MenuLancamentosEnabledProperty =
            DependencyProperty.Register("MenuLancamentosEnabled", typeof(bool), typeof(ucMenu), new PropertyMetadata(true));

        public bool MenuLancamentosEnabled
        {
            get { return (bool)GetValue(MenuLancamentosEnabledProperty); }
            set { SetValue(MenuLancamentosEnabledProperty, value); }
        }

        public static readonly DependencyProperty MenuExecutarEnabledProperty =
            DependencyProperty.Register("MenuExecutarEnabled", typeof(bool), typeof(ucMenu), new PropertyMetadata(true));

        public bool MenuExecutarEnabled
        {
            get { return (bool)GetValue(MenuExecutarEnabledProperty); }
            set { SetValue(MenuExecutarEnabledProperty, value); }
        }

        public static readonly DependencyProperty MenuDesmarcarEnabledProperty =
            DependencyProperty.Register("MenuDesmarcarEnabled", typeof(bool), typeof(ucMenu), new PropertyMetadata(true));

        public bool MenuDesmarcarEnabled
        {
            get { return (bool)GetValue(MenuDesmarcarEnabledProperty); }
            set { SetValue(MenuDesmarcarEnabledProperty, value); }
        }

        public static readonly DependencyProperty MenuMarcarEnabledProperty =
            DependencyProperty.Register("MenuMarcarEnabled", typeof(bool), typeof(ucMenu), new PropertyMetadata(true));

        public bool MenuMarcarEnabled
        {
            get { return (bool)GetValue(MenuMarcarEnabledProperty); }
            set { SetValue(MenuMarcarEnabledProperty, value); }
        }

        public static readonly DependencyProperty MenuDesconciliarEnabledProperty =
            DependencyProperty.Register("MenuDesconciliarEnabled", typeof(bool), typeof(ucMenu), new PropertyMetadata(true));

        public bool MenuDesconciliarEnabled
        {
            get { return (bool)GetValue(MenuDesconciliarEnabledProperty); }
            set { SetValue(MenuDesconciliarEnabledProperty, value); }
        }

        #endregion Menu Enabled

        /// <summary>
        /// Write-only shortcut that applies one Visibility to the record-editing items (Novo,
        /// Editar, Excluir, Pesquisar, Salvar, Cancelar, Informacao) in one assignment. Fechar and
        /// the other items keep their own values. There is no getter, so bindings cannot read it
        /// back.
        /// </summary>
        public Visibility MenuCadastroVisibility
        {
            set
            {
                SetValue(MenuNovoVisibilityProperty, value);
                SetValue(MenuEditarVisibilityProperty, value);
                SetValue(MenuExcluirVisibilityProperty, value);
                SetValue(MenuPesquisarVisibilityProperty, value);
                SetValue(MenuSalvarVisibilityProperty, value);
                SetValue(MenuCancelarVisibilityProperty, value);
                SetValue(MenuInformacaoVisibilityProperty, value);
                SetValue(MenuSalvarVisibilityProperty, value);
            }
        }

        /// <summary>
        /// No default value is given, so Menu starts at the enum's default. WPF calls the callback
        /// only when the effective value changes, so assigning the current mode again does not
        /// reapply the enabled flags.
        /// </summary>
        public static readonly DependencyProperty MenuProperty =
            DependencyProperty.Register("Menu", typeof(TipoMenuEnum), typeof(ucMenu), new PropertyMetadata(MenuPropertyChangedCallback));

        public TipoMenuEnum Menu
        {
            get { return (TipoMenuEnum)GetValue(MenuProperty); }
            set { SetValue(MenuProperty, value); }
        }

        /// <summary>
        /// Recomputes the five record-editing enabled flags from the new mode and the current
        /// permissions; it leaves visibility untouched.
        /// </summary>
        private static void MenuPropertyChangedCallback(DependencyObject d,
            DependencyPropertyChangedEventArgs e)
        {
            ucMenu ucMn = (ucMenu)d;

            // Without permissions every action is allowed. The assignment below fires
            // PermissaoPropertyChangedCallback, which sets Salvar from xIncluir, and the switch
            // then overwrites Salvar, so the mode's rule wins.
            if (ucMn.PermissoesUsuario == null)
            {
                ucMn.PermissoesUsuario = new PermissaoUsuario();
                ucMn.PermissoesUsuario.xAlterar = true;
                ucMn.PermissoesUsuario.xExcluir = true;
                ucMn.PermissoesUsuario.xIncluir = true;
            }

            // Any mode other than Novo, Editar or Excluir reaches the default branch and leaves
            // all enabled flags as they were.
            switch ((TipoMenuEnum)e.NewValue)
            {
                // New-record mode: only Novo is always on, and Salvar follows xIncluir. For
                // example, with xIncluir false, Salvar is also off and Novo is the single enabled
                // item of the five.
                case TipoMenuEnum.Novo:
                    ucMn.SetValue(MenuNovoEnabledProperty, true);
                    ucMn.SetValue(MenuEditarEnabledProperty, false);
                    ucMn.SetValue(MenuExcluirEnabledProperty, false);
                    ucMn.SetValue(MenuSalvarEnabledProperty, ucMn.PermissoesUsuario.xIncluir);
                    ucMn.SetValue(MenuCancelarEnabledProperty, false);
                    break;
                // Edit mode: Excluir follows xExcluir, and Salvar and Cancelar follow xAlterar. For
                // example, with xAlterar and xExcluir false only Novo stays enabled, and with both
                // true only Editar is off.
                case TipoMenuEnum.Editar:
                    ucMn.SetValue(MenuNovoEnabledProperty, true);
                    ucMn.SetValue(MenuEditarEnabledProperty, false);
                    ucMn.SetValue(MenuExcluirEnabledProperty, ucMn.PermissoesUsuario.xExcluir);
                    ucMn.SetValue(MenuSalvarEnabledProperty, ucMn.PermissoesUsuario.xAlterar);
                    ucMn.SetValue(MenuCancelarEnabledProperty, ucMn.PermissoesUsuario.xAlterar);
                    break;
                // After a delete, Editar follows xAlterar and Salvar and Cancelar are off. For
                // example, with xAlterar true, Novo and Editar are the two enabled items.
                case TipoMenuEnum.Excluir:
                    ucMn.SetValue(MenuNovoEnabledProperty, true);
                    ucMn.SetValue(MenuEditarEnabledProperty, ucMn.PermissoesUsuario.xAlterar);
                    ucMn.SetValue(MenuExcluirEnabledProperty, false);
                    ucMn.SetValue(MenuSalvarEnabledProperty, false);
                    ucMn.SetValue(MenuCancelarEnabledProperty, false);
                    break;
                default:
                    break;
            }
        }

        /// <summary>
        /// Holds the xIncluir, xAlterar and xExcluir flags that the Menu callback and this
        /// property's callback read. A null value makes the next Menu change substitute an
        /// all-permitting instance.
        /// </summary>
        public static readonly DependencyProperty PermissoesUsuarioProperty =
            DependencyProperty.Register("PermissoesUsuario", typeof(PermissaoUsuario), typeof(ucMenu), new PropertyMetadata(PermissaoPropertyChangedCallback));

        public PermissaoUsuario PermissoesUsuario
        {
            get { return (PermissaoUsuario)GetValue(PermissoesUsuarioProperty); }
            set { SetValue(PermissoesUsuarioProperty, value); }
        }

        /// <summary>
        /// Runs whenever PermissoesUsuario changes. It only syncs Salvar to xIncluir and does not
        /// reapply the current Menu mode, so Editar, Excluir and Cancelar keep the values from the
        /// last mode.
        /// </summary>
        private static void PermissaoPropertyChangedCallback(DependencyObject d,
            DependencyPropertyChangedEventArgs e)
        {
            ucMenu ucMn = (ucMenu)d;
            // Writes back the value that has just been set. Because it equals the current value,
            // WPF does not raise this callback again.
            ucMn.PermissoesUsuario = (PermissaoUsuario)e.NewValue;

            // A null permission object leaves Salvar at its previous value. Otherwise Salvar
            // follows xIncluir whatever mode is active; for example, in Editar mode with xAlterar
            // true and xIncluir false, Salvar becomes disabled here.
            if (ucMn.PermissoesUsuario != null)
                ucMn.SetValue(MenuSalvarEnabledProperty, ucMn.PermissoesUsuario.xIncluir);
        }

        #endregion Properties

        /// <summary>
        /// InitializeComponent loads the XAML, which consumes the properties above.
        /// </summary>
        public ucMenu()
        {
            InitializeComponent();
        }
    }
}
