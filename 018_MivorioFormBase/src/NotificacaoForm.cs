/*
 * Borderless popup that shows a message with a border colour and an icon chosen by notification
 * type. It stacks itself in a column by index and closes when its timer fires or when it is
 * clicked. Every close path here goes through EventoFecharTela, which raises FechamentoEvento so
 * the owner can restack the remaining popups. A click on the body also runs an optional action,
 * and the AvisoComBotoes type shows Sim/Não buttons that run their own actions after closing.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using static Mivorio.Empresarial.Entities.NotificacaoForm;

namespace Mivorio.FormBase
{
    public partial class NotificacaoForm : Form
    {
        Action _funcaoExecutar;
        Action _acaoSim;
        Action _acaoNao;
        /// <summary>
        /// These come from the caller as screen offsets. The height places the popup's top and the
        /// width places its right edge; neither is the popup's size.
        /// </summary>
        int _telaPrincipalAltura;
        int _telaPrincipalLargura;
        /// <summary>
        /// This is the popup's slot in the stack, 0 for the first one. The owner can move the popup
        /// later through DefinirLocalizacaoTela.
        /// </summary>
        int _indice;

        public delegate void FechamentoNotificacaoEventHandler(NotificacaoForm notificacao);
        public event FechamentoNotificacaoEventHandler FechamentoEvento;

        public NotificacaoForm(string mensagem, TipoNotificacao tipoNotificacao, Action funcaoExecutar
            , int altura, int largura, int indice, Action acaoSim, Action acaoNao)
        {
            _indice = indice;
            InitializeComponent();
            ConfigurarNotificacao(mensagem, tipoNotificacao);
            _telaPrincipalAltura = altura;
            _telaPrincipalLargura = largura;
            _funcaoExecutar = funcaoExecutar;
            _acaoNao = acaoNao;
            _acaoSim = acaoSim;
        }

        public NotificacaoForm(string mensagem, TipoNotificacao tipoNotificacao, Action funcaoExecutar
            , int altura, int largura, int indice, int codigoUsuario)
        {
            // The code is stored before initialisation so the chat click handler can use it. This
            // overload leaves the Sim/Não actions unset, and the buttons stay hidden because only
            // AvisoComBotoes shows them.
            this._codigoUsuario = codigoUsuario;
            InicializarObjetos(mensagem, tipoNotificacao, funcaoExecutar, altura, largura, indice);
        }

        private void InicializarObjetos(string mensagem, TipoNotificacao tipoNotificacao, Action funcaoExecutar
            , int altura, int largura, int indice)
        {
            _indice = indice;
            InitializeComponent();
            ConfigurarNotificacao(mensagem, tipoNotificacao);
            _telaPrincipalAltura = altura;
            _telaPrincipalLargura = largura;
            _funcaoExecutar = funcaoExecutar;
        }

        private void ConfigurarNotificacao(string mensagem, TipoNotificacao tipoNotificacao)
        {
            lblMensagem.Text = mensagem;
            lblMensagem.ForeColor = Color.FromArgb(136, 136, 136);
            // The buttons start hidden and only AvisoComBotoes shows them again. A type not listed
            // in the switch gets no border colour and no icon.
            pBotoes.Visible = false;

            switch (tipoNotificacao)
            {
                case TipoNotificacao.Sucesso:
                    PreencherCorBorda(Color.FromArgb(135, 195, 132));
                    btnFechar.ForeColor = Color.FromArgb(135, 195, 132);
                    picIcone.Image = CarregarImagem("Mivorio.FormBase.Icones.sucesso.png");
                    break;

                case TipoNotificacao.Aviso:
                    PreencherCorBorda(Color.FromArgb(255, 215, 0));
                    btnFechar.ForeColor = Color.FromArgb(255, 215, 0);
                    picIcone.Image = CarregarImagem("Mivorio.FormBase.Icones.aviso.png");
                    break;

                case TipoNotificacao.AvisoChat:
                    // This handler is added after the designer's lblMensagem_Click. A click on the
                    // message therefore first closes the popup and runs funcaoExecutar, then runs
                    // this handler.
                    lblMensagem.Click += lblClickMensagem_Click;
                    PreencherCorBorda(Color.FromArgb(135, 195, 132));
                    btnFechar.ForeColor = Color.FromArgb(135, 195, 132);
                    picIcone.Image = CarregarImagem("Mivorio.FormBase.Icones.sucesso.png");
                    break;

                case TipoNotificacao.Erro:
                    PreencherCorBorda(Color.FromArgb(215, 0, 0));
                    btnFechar.ForeColor = Color.FromArgb(215, 0, 0);
                    picIcone.Image = CarregarImagem("Mivorio.FormBase.Icones.erro.png");
                    break;

                case TipoNotificacao.AvisoComBotoes:
                    PreencherCorBorda(Color.FromArgb(255, 215, 0));
                    btnFechar.ForeColor = Color.FromArgb(255, 215, 0);
                    picIcone.Image = CarregarImagem("Mivorio.FormBase.Icones.aviso.png");
                    pBotoes.Visible = true;
                    break;
            }
        }

        private Image CarregarImagem(string caminho)
        {
            // The name must match an embedded resource of this assembly exactly, including its
            // namespace prefix.
            return new Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(caminho));
        }

        private void PreencherCorBorda(Color color)
        {
            bordaDireita.BackColor = color;
            bordaEsquerda.BackColor = color;
        }

        private int _codigoUsuario;

        private void lblClickMensagem_Click(object sender, EventArgs e)
        {
            // Calls the user service with the code given to the chat constructor, then starts an
            // external page through the shell.
            new Empresarial.Negocios.Usuarios.UsuarioServico(_codigoUsuario).VisualizouAvisoStone();
            System.Diagnostics.Process.Start("https://conteudo.plugg.to/plugg-to-mivorio");
        }

        private void NotificacaoForm_Load(object sender, EventArgs e)
        {
            DefinirLocalizacaoTela(_indice);
            // The designer sets the timer interval to 10000 ms, so a popup left alone closes on
            // the first tick, about ten seconds after loading.
            contador.Start();
        }

        public void DefinirLocalizacaoTela(int indice)
        {
            // Each slot sits 118 pixels below the one before it. For example, altura 100 and
            // indice 2 give Top = 100 + 34 + 236 = 370, and largura 1920 with width 275 gives Left
            // = 1920 - 275 - 28 = 1617.
            this.Top = _telaPrincipalAltura + 34 + (indice * 118);
            this.Left = _telaPrincipalLargura - this.Width - 28;
        }

        private void contador_Tick(object sender, EventArgs e)
        {
            EventoFecharTela();
        }

        private void label1_Click(object sender, EventArgs e)
        {
            EventoFecharTela();
        }
        
        public void ExibirTela()
        {
            this.Show();
            this.TopMost = true;
        }

        private void NotificacaoForm_Click(object sender, EventArgs e)
        {
            EventoClick();
        }
        
        private void lblMensagem_Click(object sender, EventArgs e)
        {
            EventoClick();
        }

        private void picIcone_Click(object sender, EventArgs e)
        {
            EventoClick();
        }

        private void EventoFecharTela()
        {
            // The form is closed before the event fires, so the owner's handler runs for a popup
            // that is already closed.
            this.Close();
            FechamentoEvento(this);
        }

        private void EventoClick()
        {
            // The popup closes first, then the optional action runs. A null funcaoExecutar only
            // closes the popup.
            EventoFecharTela();

            if (_funcaoExecutar != null)
                _funcaoExecutar();
        }

        private void btnSim_Click(object sender, EventArgs e)
        {
            EventoFecharTela();
            _acaoSim();
        }

        private void btnNao_Click(object sender, EventArgs e)
        {
            // Não runs its action only if one was given. Either button closes the popup first.
            EventoFecharTela();

            if (_acaoNao != null)
                _acaoNao();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
