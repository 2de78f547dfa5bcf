/*
 * Re-enables the leaf input controls and buttons of a form, skipping any whose Name matches a
 * control in a given read-only list. As with the other walkers, the constructor does all the work,
 * and containers are only searched, never changed.
 */
using System.Windows.Forms;
using System.Linq;
using System.Collections.Generic;

namespace Mivorio.FormBase
{
    class EnableControls
    {
        /// <summary>
        /// This is never null, because the shorter constructor supplies an empty list.
        /// </summary>
        IEnumerable<Control> ControlsReadOnly;

        public EnableControls(Form form , IEnumerable<Control> controlsReadOnly)
        {
            this.ControlsReadOnly = controlsReadOnly;
            this.Apply(form);
        }

        public EnableControls(Form form)
        {
            this.ControlsReadOnly = new List<Control>();
            this.Apply(form);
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
                    {
                        // Matching is by Name, not by reference, so any control that shares a name
                        // with a read-only entry is skipped. A skipped control is left as it is,
                        // not disabled.
                        if (!this.ControlsReadOnly.ToList().Exists(y => y.Name == x.Name))
                            x.Enabled = true;
                    }
                }
            });
        }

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
