/*
 * Disables every leaf input control and button in a form, recursing through containers. A control
 * with children is searched but not disabled itself, so a panel stays enabled while the fields
 * inside it are greyed out.
 */
using System.Windows.Forms;
using System.Linq;

namespace Mivorio.FormBase
{
    class DisebleControls
    {
        public DisebleControls(Form form)
        {
            Apply(form);
        }

        void Apply(Control control)
        {
            control.Controls.Cast<Control>().ToList().ForEach(x =>
            {
                if (x.Controls.Count > 0)
                    Apply(x);
                else
                {
                    if (IsCRUDControl(x))
                        x.Enabled = false;
                }
            });
        }

        /// <summary>
        /// Uses the same type list as ClearControls plus Button, so action buttons are disabled
        /// too.
        /// </summary>
        private bool IsCRUDControl(Control control)
        {
            if (control is TextBox ||
                control is RichTextBox ||
                control is MaskedTextBox ||
                control is ListBox ||
                control is CheckBox ||
                control is DateTimePicker ||
                control is ComboBox ||
                control is Button)
            {
                return true;
            }

            return false;
        }
        
    }
}
