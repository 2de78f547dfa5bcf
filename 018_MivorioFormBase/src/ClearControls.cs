/*
 * Resets the input controls of a form to empty values by walking its control tree depth first.
 * Constructing the class does all the work. A control that has children is only searched and never
 * reset itself, and each leaf control of a listed input type is reset according to its type.
 */
using System.Windows.Forms;
using System.Linq;

namespace Mivorio.FormBase
{
    class ClearControls
    {
        public ClearControls(Form form)
        {
            Apply(form);
        }

        void Apply(Control control)
        {
            // ToList takes a snapshot of the child collection, and the walk iterates over that
            // copy.
            control.Controls.Cast<Control>().ToList().ForEach(x =>
            {
                if (x.Controls.Count > 0)
                {
                    Apply(x);
                    return;
                }
                    

                if (IsCRUDControl(x))
                    DefaultValueContro(x);
            });
        }

        /// <summary>
        /// CausesValidation is switched off while the value changes. The finally block sets it back
        /// to true, not to its earlier value, even if a setter throws.
        /// </summary>
        void DefaultValueContro(Control control)
        {
            try
            {
                control.CausesValidation = false;

                if (control is CheckBox)
                {
                    (control as CheckBox).Checked = false;
                    return;
                }
                    

                if (control is ListBox)
                {
                    for (int i = 0; i < (control as ListBox).Items.Count; i++)
                        (control as ListBox).SetSelected(i, false);
                    return;
                }

                if (control is ComboBox)
                {
                    (control as ComboBox).SelectedIndex = (control as ComboBox).Items.Count > 0 ? 0 : -1;
                    return;
                }

                // Text boxes, rich and masked text boxes and the date picker all fall through to
                // this blanking of Text.
                control.Text = string.Empty;
            }
            finally
            {
                control.CausesValidation = true;
            }
            
        }

        /// <summary>
        /// Button is not in this list, unlike in the enable and disable walkers, so button captions
        /// are never wiped.
        /// </summary>
        private bool IsCRUDControl(Control control)
        {
            if (control is TextBox ||
                control is RichTextBox ||
                control is MaskedTextBox ||
                control is ListBox ||
                control is CheckBox ||
                control is DateTimePicker ||
                control is ComboBox)
            {
                return true;
            }

            return false;
        }
        
    }
}
