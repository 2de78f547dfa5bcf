/*
 * Wraps a Windows Forms form and drives the shared helpers that enable, disable, clear, colour and
 * order its controls. InitializeBase runs the full setup. After that, the Habilitar, Desabilitar
 * and Limpar methods switch the form between edit and read-only states. The two public lists let
 * callers name controls to keep disabled and labels to blank.
 */
using System.Collections.Generic;
using System.Text;
using System.Windows.Forms;

namespace Mivorio.FormBase
{
    public class FormBase
    {
        public ErrorProvider ErrorProvider { get; private set; }

        Form Form;

        public bool FormLoaded { get; private set; }

        /// <summary>
        /// These controls are disabled by reference after every enable pass in HabilitarCampos.
        /// </summary>
        public List<Control> CamposSomenteLeitura { get; private set; } = new List<Control>();
        public List<Label> LabelsInformation { get; private set; } = new List<Label>();

        public ModuloFormulario ModuloFormulario { get; set; } = new ModuloFormulario();

        public FormBase(Form form)
        {
            this.Form = form;
        }

        /// <summary>
        /// FormLoaded becomes true only after every step below has run.
        /// </summary>
        public void InitializeBase()
        {
            this.Form.KeyPreview = true;
            new TabManager(this.Form);
            new PaintControls(this.Form, StateForm.Editable);
            new TabStop(this.Form);
            new TabOrder(this.Form);
            this.HabilitarCampos();
            this.LimparCampos();
            Form.WindowState = FormWindowState.Maximized;
            FormLoaded = true;
        }

        public void HabilitarCampos()
        {
            new EnableControls(this.Form);
            new PaintControls(this.Form, StateForm.Editable);
            // This must run after EnableControls, which would otherwise leave these controls
            // enabled. It disables them by reference, not by Name.
            CamposSomenteLeitura.ForEach(x => x.Enabled = false);
        }

        public void DesabilitarCampos()
        {
            new DisebleControls(this.Form);
            new PaintControls(this.Form, StateForm.ReadOnly);
        }

        public void LimparCampos()
        {
            new ClearControls(this.Form);
            // Labels are not in ClearControls' type list, so information labels are blanked here
            // instead.
            LabelsInformation.ForEach(x => x.Text = "");
        }

        public void LimparProvider()
        {
            this.ErrorProvider.Clear();
        }

        public bool ProviderTemErro()
        {
            return false;
        }

        public void InformacaoModulo()
        {

            StringBuilder mensagem = new StringBuilder();
            mensagem.AppendLine("Informações deste Módulo");
            mensagem.AppendLine("");
            mensagem.AppendLine("");
            // A null property concatenates as an empty string, so an unset module shows blank
            // fields.
            mensagem.AppendLine("Módulo:        " + this.ModuloFormulario.Title);
            mensagem.AppendLine("Programa:      " + this.ModuloFormulario.FormName);
            mensagem.AppendLine("Tabela:        " + this.ModuloFormulario.Tabela);
            mensagem.AppendLine("View:          " + this.ModuloFormulario.View);
            mensagem.AppendLine("");
            MessageBox.Show(mensagem.ToString(), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
        }
    }
}
