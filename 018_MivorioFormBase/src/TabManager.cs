using System.Windows.Forms;

namespace Mivorio.FormBase
{
    /// <summary>
    /// Enter moves to the next field, as Tab does. The form sees the key first (KeyPreview, set by
    /// InitializeBase); multiline text boxes and buttons keep their own use of Enter.
    /// </summary>
    class TabManager
    {
        Form Form;

        public TabManager(Form form)
        {
            this.Form = form;
            this.Form.KeyDown += Form_KeyDown;
        }

        void Form_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyData != Keys.Enter)
                return;

            var ativo = this.Form.ActiveControl;
            while (ativo is ContainerControl && (ativo as ContainerControl).ActiveControl != null)
                ativo = (ativo as ContainerControl).ActiveControl;

            if (ativo == null || ativo is Button || (ativo is TextBoxBase && (ativo as TextBoxBase).Multiline))
                return;

            this.Form.SelectNextControl(ativo, true, true, true, true);
            e.Handled = true;
            e.SuppressKeyPress = true;
        }
    }
}
