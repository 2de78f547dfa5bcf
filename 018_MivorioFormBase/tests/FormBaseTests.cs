/*
 * Checks the form helpers on real WinForms controls: the numbering TabOrder gives, what
 * InitializeBase resets and which tab stops it keeps, DesabilitarCampos and HabilitarCampos, and
 * Enter moving to the next field. Adicionar places each control at a given point, so positions,
 * not the order of adding, decide the tab order.
 */
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Mivorio.FormBase;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace MivorioFormBase.Tests
{
    public class FormBaseTests
    {
        private static T Adicionar<T>(Control pai, string nome, int x, int y) where T : Control, new()
        {
            // Every control has the same 80 by 20 size, so only Location tells them apart.
            var controle = new T { Name = nome, Location = new Point(x, y), Size = new Size(80, 20) };
            pai.Controls.Add(controle);
            return controle;
        }

        [Fact]
        public void TabOrderNumeraPorProfundidadeDepoisLinhaDepoisColuna()
        {
            using (var form = new Form())
            {
                // Controls are added out of screen order, so the expected order cannot come from
                // the order of adding.
                var embaixo = Adicionar<TextBox>(form, "embaixo", 10, 100);
                var painel = Adicionar<Panel>(form, "painel", 200, 50);
                var direita = Adicionar<TextBox>(form, "direita", 100, 10);
                var esquerda = Adicionar<TextBox>(form, "esquerda", 10, 10);
                var dentroBaixo = Adicionar<TextBox>(painel, "dentroBaixo", 0, 40);
                var dentroCima = Adicionar<TextBox>(painel, "dentroCima", 0, 0);

                new TabOrder(form);

                // The form's own children come first, ordered by Top then Left: esquerda and
                // direita share row 10 from left to right, then painel at 50, then embaixo at 100.
                // The panel's children follow as 4 and 5.
                var ordem = new Control[] { esquerda, direita, painel, embaixo, dentroCima, dentroBaixo };
                Assert.Equal(Enumerable.Range(0, 6), ordem.Select(c => c.TabIndex));
            }
        }

        [Fact]
        public void InitializeBaseHabilitaLimpaECuidaDasParadasDeTab()
        {
            using (var form = new Form())
            {
                var painel = Adicionar<Panel>(form, "painel", 0, 0);
                var texto = Adicionar<TextBox>(painel, "texto", 0, 0);
                var marcado = Adicionar<CheckBox>(painel, "marcado", 0, 30);
                var combo = Adicionar<ComboBox>(form, "combo", 0, 100);
                var rotulo = Adicionar<Label>(form, "rotulo", 0, 130);
                var somenteLeitura = Adicionar<TextBox>(form, "somenteLeitura", 0, 160);
                var info = Adicionar<Label>(form, "info", 0, 190);
                var lista = Adicionar<ListBox>(form, "lista", 0, 220);
                texto.Text = "abc";
                texto.Enabled = false;
                marcado.Checked = true;
                combo.Items.AddRange(new object[] { "um", "dois" });
                combo.SelectedIndex = 1;
                lista.Items.AddRange(new object[] { "um", "dois" });
                lista.SelectedIndex = 0;
                rotulo.TabStop = true;
                info.Text = "mensagem";

                // somenteLeitura and info are registered before InitializeBase, and the asserts
                // show that InitializeBase then disables the one and clears the other.
                var formBase = new FormBase(form);
                formBase.CamposSomenteLeitura.Add(somenteLeitura);
                formBase.LabelsInformation.Add(info);
                formBase.InitializeBase();

                Assert.True(form.KeyPreview);
                Assert.True(formBase.FormLoaded);
                Assert.True(texto.Enabled);
                Assert.False(somenteLeitura.Enabled);
                Assert.Equal("", texto.Text);
                Assert.False(marcado.Checked);
                Assert.Equal(0, combo.SelectedIndex);
                // The combo box is expected back at its first item, 0, while the list box is left
                // with no selection, -1.
                Assert.Equal(-1, lista.SelectedIndex);
                Assert.Equal("", info.Text);
                // rotulo is a leaf that is not a field, so it loses the TabStop set above. texto
                // sits inside painel, is reached through the container and keeps its stop.
                Assert.False(rotulo.TabStop);
                Assert.True(texto.TabStop);
            }
        }

        [Fact]
        public void DesabilitarCamposDesligaCamposEBotoesMasNaoOsContainers()
        {
            using (var form = new Form())
            {
                var painel = Adicionar<Panel>(form, "painel", 0, 0);
                var texto = Adicionar<TextBox>(painel, "texto", 0, 0);
                var botao = Adicionar<Button>(form, "botao", 0, 100);
                var rotulo = Adicionar<Label>(form, "rotulo", 0, 130);
                var formBase = new FormBase(form);

                formBase.DesabilitarCampos();

                Assert.False(texto.Enabled);
                Assert.False(botao.Enabled);
                // Only fields and buttons are switched off, so painel and rotulo stay enabled.
                Assert.True(painel.Enabled);
                Assert.True(rotulo.Enabled);

                formBase.HabilitarCampos();

                Assert.True(texto.Enabled);
                Assert.True(botao.Enabled);
            }
        }

        [Fact]
        public void EnterLevaAoProximoCampo()
        {
            using (var form = new Form())
            {
                var primeiro = Adicionar<TextBox>(form, "primeiro", 0, 0);
                var segundo = Adicionar<TextBox>(form, "segundo", 0, 40);
                var formBase = new FormBase(form);
                formBase.InitializeBase();
                // Showing the form and pumping messages creates the handles, so ActiveControl can
                // be set.
                form.Show();
                Application.DoEvents();
                form.ActiveControl = primeiro;

                var tecla = new KeyEventArgs(Keys.Enter);
                // Calling the protected OnKeyDown raises the form's KeyDown as a real key press
                // would. With a single-line TextBox active, the asserts match TabManager's
                // handler, which selects the next control and suppresses the key.
                typeof(Control).GetMethod("OnKeyDown", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(form, new object[] { tecla });

                Assert.True(tecla.SuppressKeyPress);
                Assert.Same(segundo, form.ActiveControl);
            }
        }
    }
}
