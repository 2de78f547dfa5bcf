/*
 * Base class for form field controls, adding bindable label and field layout properties, a
 * required-field error flag, and handlers for the Enter key and numeric input. IsError is worked
 * out by the same rule in three places: when the Text dependency property changes, when the
 * control loses focus, and when IsValidate changes. The constructor binds IsValidate to
 * validarCampos on the enclosing UserControl's DataContext. The protected handlers have
 * event-handler signatures, so derived controls can attach them to their inner elements' events.
 */
using Mivorio.Empresarial.Servico;
using Mivorio.Empresarial.UI.Resources.Helpers;
using System;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Input;

namespace Mivorio.Empresarial.UI.Views.UserControls
{
    public class UserControlBase : UserControl, INotifyPropertyChanged
    {
        #region => Base

        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// The default empty string tells listeners that all properties may have changed.
        /// </summary>
        public void OnPropertyChanged(string property = "")
        {
            if (PropertyChanged != null)
                PropertyChanged(this, new PropertyChangedEventArgs(property));
        }

        #endregion

        #region => Propriedades

        /// <summary>
        /// Only assignments through these CLR wrappers raise PropertyChanged. Values set by XAML,
        /// bindings or styles go to the dependency property without passing through the wrapper.
        /// </summary>
        public double? LabelWidth
        {
            get { return (double?)GetValue(LabelWidthProperty); }
            set 
            { 
                SetValue(LabelWidthProperty, value);
                OnPropertyChanged(nameof(LabelWidth));
            }
        }

        public static readonly DependencyProperty LabelWidthProperty = DependencyProperty.Register("LabelWidth", typeof(double?), typeof(UserControlBase), new PropertyMetadata(null));

        public TextAlignment LabelAlignment
        {
            get { return (TextAlignment)GetValue(LabelAlignmentProperty); }
            set 
            { 
                SetValue(LabelAlignmentProperty, value);
                OnPropertyChanged(nameof(LabelAlignment));
            }
        }

        /// <summary>
        /// Labels default to right alignment, while the field text (TextAlignment below) defaults
        /// to left.
        /// </summary>
        public static readonly DependencyProperty LabelAlignmentProperty = DependencyProperty.Register("LabelAlignment", typeof(TextAlignment), typeof(UserControlBase), new PropertyMetadata(TextAlignment.Right));
        
        public double? FieldWidth
        {
            get { return (double?)GetValue(FieldWidthProperty); }
            set 
            { 
                SetValue(FieldWidthProperty, value);
                OnPropertyChanged(nameof(FieldWidth));
            }
        }

        public static readonly DependencyProperty FieldWidthProperty = DependencyProperty.Register("FieldWidth", typeof(double?), typeof(UserControlBase), new PropertyMetadata(null));

        public TextAlignment TextAlignment
        {
            get { return (TextAlignment)GetValue(TextAlignmentProperty); }
            set 
            { 
                SetValue(TextAlignmentProperty, value);
                OnPropertyChanged(nameof(TextAlignment));
            }
        }

        public static readonly DependencyProperty TextAlignmentProperty = DependencyProperty.Register("TextAlignment", typeof(TextAlignment), typeof(UserControlBase), new PropertyMetadata(TextAlignment.Left));
        
        /// <summary>
        /// Label, IsRequired, MaxLength and ValidationMethod are plain CLR properties. They can be
        /// set in XAML or code but cannot be the target of a binding.
        /// </summary>
        public string Label { get; set; }

        public bool IsRequired { get; set; }

        public int? MaxLength { get; set; }

        /// <summary>
        /// Consulted only when IsRequired is true and Text is blank; its result then becomes
        /// IsError. Without it, a blank required field is always an error.
        /// </summary>
        public Func<object, bool> ValidationMethod { get; set; }

        public bool IsError
        {
            get { return (bool)GetValue(IsErrorProperty); }
            set 
            { 
                SetValue(IsErrorProperty, value);
                OnPropertyChanged(nameof(IsError));
            }
        }
        
        public static readonly DependencyProperty IsErrorProperty = DependencyProperty.Register("IsError", typeof(bool), typeof(UserControlBase), new PropertyMetadata(false));

        /// <summary>
        /// This dependency property receives bound or XAML-set text, while the virtual Text
        /// auto-property below holds the plain copy that validation reads. Assigning Text directly
        /// neither updates this property nor re-runs validation.
        /// </summary>
        protected static readonly DependencyProperty TextProperty = DependencyProperty.Register("Text", typeof(string), typeof(UserControlBase), new PropertyMetadata(null,PropertyChangedCallback));
        public virtual string Text { get; set; }
        /// <summary>
        /// Copies the new value into Text (null stays null) and recomputes IsError. Example: with
        /// IsRequired true, no ValidationMethod and a new value of "  ", IsError becomes true. A
        /// new value of "12" gives false without calling ValidationMethod, and IsRequired false
        /// always gives false.
        /// </summary>
        private static void PropertyChangedCallback(DependencyObject dependencyObject, DependencyPropertyChangedEventArgs args)
        {
            UserControlBase userControlBase = (UserControlBase)dependencyObject;

            userControlBase.Text = args.NewValue?.ToString();
            userControlBase.IsError = (string.IsNullOrWhiteSpace(userControlBase.Text) && userControlBase.IsRequired? userControlBase.ValidationMethod?.Invoke(userControlBase.Text) ?? true: false);
        }

        #endregion

        #region :: ucPesq

        public string ButtonContent
        {
            get { return (string)GetValue(ButtonContentProperty); }
            set 
            { 
                SetValue(ButtonContentProperty, value);
                OnPropertyChanged("ButtonContent");
            }
        }

        /// <summary>
        /// Both button properties are registered with ucPesq as the owner type. The button text
        /// defaults to "..." and the width to null.
        /// </summary>
        public static readonly DependencyProperty ButtonContentProperty =
           DependencyProperty.Register("ButtonContent", typeof(string), typeof(ucPesq), new PropertyMetadata("..."));

        public double? ButtonWidth
        {
            get { return (double?)GetValue(ButtonWidthProperty); }
            set
            {
                SetValue(ButtonWidthProperty, value);
                OnPropertyChanged("ButtonWidth");
            }
        }

        public static readonly DependencyProperty ButtonWidthProperty =
           DependencyProperty.Register("ButtonWidth", typeof(double?), typeof(ucPesq), new PropertyMetadata(null));

        #endregion

        #region :: ucTexto

        public bool? IsValidate
        {
            get { return (bool?)GetValue(IsValidateProperty); }
            set
            {
                SetValue(IsValidateProperty, value);
                OnPropertyChanged("IsValidate");
            }
        }

        /// <summary>
        /// Null is the default and makes ValidatingCallback leave IsError untouched.
        /// </summary>
        public static readonly DependencyProperty IsValidateProperty = DependencyProperty.Register("IsValidate", typeof(bool?), typeof(UserControlBase), new PropertyMetadata(null, ValidatingChangedCallback));
        /// <summary>
        /// Forwards to the virtual ValidatingCallback, which derived controls can override to
        /// change what a validation toggle does.
        /// </summary>
        private static void ValidatingChangedCallback(DependencyObject dependencyObject, DependencyPropertyChangedEventArgs args)
        {
            UserControlBase userControlBase = (UserControlBase)dependencyObject;
            userControlBase.ValidatingCallback(userControlBase);
        }

        #endregion

        #region => Eventos

        /// <summary>
        /// An overload with handler signature, separate from the UIElement.OnKeyDown(KeyEventArgs)
        /// override. It runs the base keyboard handling, then turns Enter into a synthetic Tab
        /// key-down sent through the input manager, so focus moves on as a Tab press would. The
        /// Enter event itself is not marked handled.
        /// </summary>
        protected virtual void OnKeyDown(object sender, KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (e.Key == Key.Return)
            {
                InputManager.Current.ProcessInput(new KeyEventArgs(Keyboard.PrimaryDevice, Keyboard.PrimaryDevice.ActiveSource, 0, Key.Tab)
                {
                    RoutedEvent = Keyboard.KeyDownEvent
                });
            }
        }

        /// <summary>
        /// Re-checks the required rule whenever focus leaves the control, using the Text copy kept
        /// up to date by the Text callback.
        /// </summary>
        protected virtual void OnLostFocus(object sender, RoutedEventArgs e)
        {
            IsError = (string.IsNullOrWhiteSpace(Text) && IsRequired ? ValidationMethod?.Invoke(Text) ?? true : false);
        }

        /// <summary>
        /// True recomputes IsError with the same rule as the Text callback, so a view model can
        /// flag every blank required field at once. False clears the error, and null changes
        /// nothing.
        /// </summary>
        protected virtual void ValidatingCallback(UserControlBase userControl)
        {
            if (userControl.IsValidate != null)
            {
                if ((bool)userControl.IsValidate)
                    userControl.IsError = (string.IsNullOrWhiteSpace(userControl.Text) && userControl.IsRequired ? userControl.ValidationMethod?.Invoke(userControl.Text) ?? true : false);
                else
                    userControl.IsError = false;
            }
        }

        #endregion

        public UserControlBase()
        {
            // FindAncestor starts from the parent, so this resolves against the nearest enclosing
            // UserControl, not this control itself. One validarCampos flag on that view model
            // therefore drives validation of every field beneath it.
            Binding binding = new Binding()
            {
                RelativeSource = new RelativeSource(RelativeSourceMode.FindAncestor) { AncestorType = typeof(UserControl) },
                Path = new PropertyPath("DataContext.validarCampos")
            };
            this.SetBinding(UserControlBase.IsValidateProperty,binding);
        }

        /// <summary>
        /// Marking the input handled drops the typed characters whenever Teclado.ValidarNumeros
        /// rejects them.
        /// </summary>
        protected virtual void OnTxtNumeroPreviewTextInput(object sender, TextCompositionEventArgs e)
        {
            e.Handled = !Teclado.ValidarNumeros(e.Text);
        }

        /// <summary>
        /// Cancels the paste unless the data offers a string that Teclado.ValidarNumeros accepts;
        /// non-text data is always refused.
        /// </summary>
        protected void OnTxtNumeroPasting(object sender, DataObjectPastingEventArgs e)
        {
            if (e.DataObject.GetDataPresent(typeof(String)))
            {
                bool textoValido = Teclado.ValidarNumeros((string)e.DataObject.GetData(typeof(string)));
                if (!textoValido)
                {
                    e.CancelCommand();
                }
            }
            else
            {
                e.CancelCommand();
            }
        }

        /// <summary>
        /// Same filtering as the numeric typing handler, but checked with Teclado.ValidarDecimal.
        /// </summary>
        protected void OnTxtDecimalPreviewTextInput(object sender, TextCompositionEventArgs e)
        {
            e.Handled = !Teclado.ValidarDecimal(e.Text);
        }

        /// <summary>
        /// Same paste rule as OnTxtNumeroPasting, but checked with Teclado.ValidarDecimal.
        /// </summary>
        protected void OnTxtDecimalPasting(object sender, DataObjectPastingEventArgs e)
        {
            if (e.DataObject.GetDataPresent(typeof(String)))
            {
                bool textoValido = Teclado.ValidarDecimal((string)e.DataObject.GetData(typeof(string)));
                if (!textoValido)
                {
                    e.CancelCommand();
                }
            }
            else
            {
                e.CancelCommand();
            }
        }
    }
}
