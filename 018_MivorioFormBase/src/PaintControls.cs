/*
 * Stores a read-only or editable state for a form and holds helpers that walk its control tree.
 * Map recurses into controls that have children. It sets the back colour only on leaf containers
 * (panels, tab pages, group boxes and similar) that have no children. Either state gives the same
 * ButtonFace colour.
 */
using System.Windows.Forms;
using System.Drawing;
using System.Linq;

namespace Mivorio.FormBase
{
    /// <summary>
    /// FormBase passes Editable after enabling fields and ReadOnly after disabling them.
    /// </summary>
    enum StateForm
    {
        ReadOnly,
        Editable
    }

    class PaintControls
    {
        StateForm StateForm;

        public PaintControls(Form form, StateForm stateForm)
        {
            this.StateForm = stateForm;
        }

        void Map(Control control)
        {
            control.Controls.Cast<Control>().ToList().ForEach(x =>
            {
                if (x.Controls.Count > 0)
                {
                    Map(x);
                    return;
                }
                    

                // A container with children returns above and is not recoloured, so only empty
                // containers reach this test.
                if (x is Panel ||
                    x is TableLayoutPanel ||
                    x is FlowLayoutPanel ||
                    x is TabControl ||
                    x is TabPage ||
                    x is GroupBox)
                {
                    if (this.StateForm == StateForm.ReadOnly)
                        x.BackColor = SystemColors.ButtonFace;
                    else
                        x.BackColor = SystemColors.ButtonFace;

                }

            });
        }

        void Paint(Control control)
        {
            var stateForm = StateForm;
        }
        void PaintReadOnly(Control control)
        {
        }
        void PaintEditable(Control control)
        {
        }

        /// <summary>
        /// Checks the same input-control types as the clear walker; buttons are not included.
        /// </summary>
        bool IsControlValid(Control control)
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
