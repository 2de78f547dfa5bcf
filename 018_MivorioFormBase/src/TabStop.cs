using System.Windows.Forms;
using System.Linq;

namespace Mivorio.FormBase
{
    /// <summary>
    /// Tab stops only on the fields: the editable field types and buttons stop the Tab key, any
    /// other leaf control (labels, pictures) is skipped. Containers are searched, never changed.
    /// </summary>
    class TabStop
    {
        public TabStop(Form form)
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
                    x.TabStop = IsCRUDControl(x);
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
