/*
 * Checks the stacked notices shown through NotificacaoFormSingleton: where they are placed, how
 * the rest move up when one closes, the timer that closes them, their buttons and the click on the
 * message. Notices are found through Application.OpenForms, their private controls are read by
 * field name through reflection, and clicks are raised through OnClick. Dispose closes whatever a
 * test leaves open, so the next test starts with no notices.
 */
using System;
using System.Diagnostics;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Mivorio.FormBase;
using Xunit;
using static Mivorio.Empresarial.Entities.NotificacaoForm;

namespace MivorioFormBase.Tests
{
    public class NotificacaoTests : IDisposable
    {
        private static NotificacaoForm[] Abertas() => Application.OpenForms.OfType<NotificacaoForm>().ToArray();

        /// <summary>
        /// This throws NullReferenceException if no non-public instance field has that name.
        /// </summary>
        private static T Campo<T>(NotificacaoForm notificacao, string nome) =>
            (T)typeof(NotificacaoForm).GetField(nome, BindingFlags.Instance | BindingFlags.NonPublic).GetValue(notificacao);

        /// <summary>A click on one of the notice's controls, as the user makes it.</summary>
        private static void Clicar(Control controle) =>
            typeof(Control).GetMethod("OnClick", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(controle, new object[] { EventArgs.Empty });

        /// <summary>
        /// Pumps messages until the condition holds or five seconds pass. It returns one last
        /// check, so a timeout gives false.
        /// </summary>
        private static bool Esperar(Func<bool> condicao)
        {
            var relogio = Stopwatch.StartNew();
            while (!condicao() && relogio.ElapsedMilliseconds < 5000)
                Application.DoEvents();
            return condicao();
        }

        public void Dispose()
        {
            // Abertas returns an array, so closing notices does not change the sequence being
            // looped over.
            foreach (var notificacao in Abertas())
                Clicar(Campo<Control>(notificacao, "btnFechar"));
        }

        [Fact]
        public void NotificacoesEmpilhamEFecharUmaSobeAsSeguintes()
        {
            var singleton = NotificacaoFormSingleton.Instancia;
            singleton.ExibirNotificacao("primeira", TipoNotificacao.Sucesso, null, 100, 1900, null, null);
            singleton.ExibirNotificacao("segunda", TipoNotificacao.Erro, null, 100, 1900, null, null);
            singleton.ExibirNotificacao("terceira", TipoNotificacao.Aviso, null, 100, 1900, null, null);

            var abertas = Abertas();
            // Each notice sits 118 below the previous one, and all of them share the same right
            // edge.
            Assert.Equal(new[] { 134, 252, 370 }, abertas.Select(x => x.Top));
            Assert.All(abertas, x => Assert.Equal(1900 - x.Width - 28, x.Left));
            Assert.NotNull(Campo<PictureBox>(abertas[1], "picIcone").Image);

            Clicar(Campo<Control>(abertas[0], "btnFechar"));

            Assert.True(abertas[0].IsDisposed || !abertas[0].Visible);
            // Closing the first notice moves each later one up by one step of 118.
            Assert.Equal(134, abertas[1].Top);
            Assert.Equal(252, abertas[2].Top);
        }

        [Fact]
        public void ContadorFechaANotificacao()
        {
            NotificacaoFormSingleton.Instancia.ExibirNotificacao("some sozinha", TipoNotificacao.Aviso, null, 0, 1000, null, null);
            var notificacao = Abertas().Single();
            var contador = Campo<Timer>(notificacao, "contador");
            Assert.True(contador.Enabled);

            // A 50 ms interval lets the timer close the notice well inside Esperar's five seconds.
            contador.Interval = 50;

            Assert.True(Esperar(() => Abertas().Length == 0));
        }

        [Fact]
        public void BotoesDaPerguntaExecutamSuasAcoes()
        {
            int sim = 0, nao = 0, clique = 0;
            var singleton = NotificacaoFormSingleton.Instancia;
            singleton.ExibirNotificacao("responder?", TipoNotificacao.AvisoComBotoes, () => clique++, 0, 1000, () => sim++, () => nao++);
            singleton.ExibirNotificacao("de novo?", TipoNotificacao.AvisoComBotoes, () => clique++, 0, 1000, () => sim++, null);
            var abertas = Abertas();
            Assert.True(Campo<Control>(abertas[0], "pBotoes").Visible);

            Clicar(Campo<Control>(abertas[0], "btnSim"));
            Assert.Equal((1, 0), (sim, nao));
            // Closing the first notice moves the second into its place.
            Assert.Equal(34, abertas[1].Top);

            Clicar(Campo<Control>(abertas[1], "btnNao"));
            // The second notice has no action for Não, so nothing is counted, and neither button
            // runs the message-click action. The notice still closes.
            Assert.Equal((1, 0, 0), (sim, nao, clique));
            Assert.Empty(Abertas());
        }

        [Fact]
        public void CliqueNaMensagemFechaEExecutaAFuncao()
        {
            int clique = 0;
            NotificacaoFormSingleton.Instancia.ExibirNotificacao("abrir tela", TipoNotificacao.Informacao, () => clique++, 0, 1000, null, null);
            var notificacao = Abertas().Single();
            Assert.False(Campo<Control>(notificacao, "pBotoes").Visible);

            Clicar(Campo<Control>(notificacao, "lblMensagem"));

            Assert.Equal(1, clique);
            Assert.Empty(Abertas());
        }
    }
}
