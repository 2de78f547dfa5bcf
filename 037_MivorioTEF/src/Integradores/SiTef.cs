/*
 * SiTef integrator behind ITef. IniciarConexao configures the connection from the server settings.
 * Each sale, Pix or cancellation creates a new processing object that shares the ComandosSitef
 * wrapper and has its events wired to this class's relay methods, which raise this class's public
 * events. The sale and Pix objects are kept in fields so CancelarOperacao can interrupt the latest
 * one. The administrative object is created once and reused across option calls.
 */
using System.Text;
using Mivorio.TEF.Entidades;
using Mivorio.TEF.Entidades.Base;
using Mivorio.TEF.Entidades.Eventos;
using Mivorio.TEF.Entidades.Excecoes;
using Mivorio.TEF.Integradores.Entidades.Enumeradores;
using Mivorio.TEF.Integradores.IntegracaoSiTef;
using Mivorio.TEF.Integradores.IntegracaoSiTef.Bibliotecas;

namespace Mivorio.TEF.Integradores
{
    public class SiTef : ITef
    {
        
        /// <summary>
        /// Set only by the settings constructor. With the parameterless constructor it stays null,
        /// and IniciarConexao then throws NullReferenceException.
        /// </summary>
        private readonly InformacoesServidor _informacoesServidor;
        /// <summary>
        /// Created on the first InformarOpcaoTefAdminstrativo call and reused by every later call.
        /// Nothing here resets it.
        /// </summary>
        private SiTefTransacaoAdministrativo _siTefTransacaoAdministrativo;
        /// <summary>
        /// Replaced by each EfetuarTransacao and never cleared, so it keeps pointing at the last
        /// sale after that sale ends.
        /// </summary>
        private SiTefTrasacao _siTefTrasacao;
        /// <summary>
        /// Replaced by each EfetuarPix and never cleared. CancelarOperacao only reaches it when
        /// _siTefTrasacao is null.
        /// </summary>
        private SiTefTrasacaoPix _siTefTrasacaoPix;
        /// <summary>
        /// Settable so a different IComandosSitef can replace the default native command wrapper;
        /// every processing object below is built with it.
        /// </summary>
        public IComandosSitef ComandosSitef { get; set; } = new ComandosSitef();

        public SiTef(InformacoesServidor informacoes)
        {
            _informacoesServidor = informacoes;
        }

        public SiTef()
        {
        }

        /// <summary>
        /// The relay methods below invoke these events without a null check. A handler must be
        /// attached before an operation raises the matching event.
        /// </summary>
        public event AtualizarTextoOperadorEvento EventoAtualizarTexto;
        public event VerificarBandeiraEvento EventoVerificarBandeira;
        public event EntradaValoresEvento EventoEntradaValores;
        public event SelecionarOpcaoEvento EventoSelecionarOpcao;
        public event ImprimirEvento EventoImprimir;

        public void IniciarConexao()
        {
            var retorno = ComandosSitef.ConfiguraSiTef(_informacoesServidor.Endereco, _informacoesServidor.CodigoLoja
                , _informacoesServidor.CodigoTerminal, 0);
            
            // Any value other than Sucesso is turned into the message from
            // MensagensErroConfiguraIntSiTefInterativo.
            if(retorno != RetornoConfiguraIntSiTefInterativo.Sucesso)
            {
                throw new FalhaIniciarComunicaoSiTefExcecao(InformacoesSitef.MensagensErroConfiguraIntSiTefInterativo[retorno]);
            }
        }

        private void AtualizarTexto(string mensagem, bool pix = false, bool exibirQrCode = false)
        {
            EventoAtualizarTexto(mensagem, pix, exibirQrCode);
        }

        private void VerificarBandeira(string codigoBandeira, ConfirmacaoEvento confirmacao)
        {
            EventoVerificarBandeira(codigoBandeira, confirmacao);
        }

        /// <summary>
        /// The StringBuilder is passed by ref so the handler can write the chosen option back to
        /// the processing object.
        /// </summary>
        private void SelecionarOpcao(string titulo, ref StringBuilder codigoBandeira, bool exibirCaixaPergunta = false)
        {
            EventoSelecionarOpcao(titulo, ref codigoBandeira, exibirCaixaPergunta);
        }

        private void Imprimir(string conteudo)
        {
            EventoImprimir(conteudo);
        }

        /// <summary>
        /// opcaoEscolhida and dadosDigitados travel back through ref from the outer handler.
        /// </summary>
        private void EntraValores(string titulo, string listaOpcoes
            , ref int opcaoEscolhida, ref string dadosDigitados, bool informarDados, int tamanhoMaximo = 0, bool campoData = false)
        {
            EventoEntradaValores(titulo, listaOpcoes, ref opcaoEscolhida, ref dadosDigitados, informarDados,  tamanhoMaximo, campoData);
        }

        public InformacoesTransacao CancelarTransacao(DadosTransacao dados)
        {
            // Only text updates are wired. The object is not stored, so CancelarOperacao cannot
            // interrupt a cancellation.
            var processCancelamento = new SiTefCancelamento(dados, ComandosSitef);
            processCancelamento.EventoAtualizarTexto += AtualizarTexto;
            return processCancelamento.Executar();
        }

        public InformacoesTransacao EfetuarTransacao(DadosTransacao dados)
        {
            // Overwrites the previous sale object; handlers stay attached to the old one.
            _siTefTrasacao = new SiTefTrasacao(dados, ComandosSitef);
            _siTefTrasacao.EventoAtualizarTexto += AtualizarTexto;
            _siTefTrasacao.EventoVerificarBandeira += VerificarBandeira;
            
            return _siTefTrasacao.Executar();
        }

        public InformacoesTransacao EfetuarPix(DadosTransacao dados, bool qrCodeCancelamento = false)
        {
            _siTefTrasacaoPix = new SiTefTrasacaoPix(dados, ComandosSitef);
            _siTefTrasacaoPix.EventoAtualizarTexto += AtualizarTexto;
            _siTefTrasacaoPix.EventoVerificarBandeira += VerificarBandeira;
            return _siTefTrasacaoPix.Executar();
        }

        public void BuscarOpcoesTefAdministrativo()
        {
            // A separate, short-lived object with only SelecionarOpcao wired. It does not touch
            // _siTefTransacaoAdministrativo.
            var processamento = new SiTefTransacaoAdministrativo(new DadosTransacao(), ComandosSitef);
            processamento.EventoSelecionarOpcao += SelecionarOpcao;
            processamento.BuscarOpcoesTef();
        }

        public void InformarOpcaoTefAdminstrativo(string opcao, ref bool encerrouOperacao, bool processamentoExterno)
        {
            // Only the first call wires the four events, so a handler is attached once and never
            // duplicated.
            if (_siTefTransacaoAdministrativo == null)
            {
                _siTefTransacaoAdministrativo = new SiTefTransacaoAdministrativo(new DadosTransacao(), ComandosSitef);
                _siTefTransacaoAdministrativo.EventoSelecionarOpcao += SelecionarOpcao;
                _siTefTransacaoAdministrativo.EventoEntradaValores += EntraValores;
                _siTefTransacaoAdministrativo.EventoAtualizarTexto += AtualizarTexto;
                _siTefTransacaoAdministrativo.EventoImprimir += Imprimir;
            }
            // The processing object takes the option in a StringBuilder, so the string is wrapped
            // here.
            var retorno = new StringBuilder().Append(opcao);
            _siTefTransacaoAdministrativo.InformarOpcaoTefAdminstrativo(retorno, ref encerrouOperacao, 
                processamentoExterno);
        }

        public bool VerificandoPinPad()
        {
            var retorno = ComandosSitef.VerificarPinpad();
            // A missing library throws. Every other result other than ExistePinPadConectado
            // returns false.
            if (retorno == RetornoVerificaPresencaPinPad.BibliotecaAcessoNaoEncontrada)
            {
                throw new BibliotecaNaoEncontradaExcecao("Verificar a localização da bliblioteca de acesso ao SITEF.");
            }
            return retorno == RetornoVerificaPresencaPinPad.ExistePinPadConectado;
        }

        public void CancelarOperacao()
        {
            // The sale object takes priority over Pix, because both fields persist once set.
            if (_siTefTrasacao != null)
            {
                _siTefTrasacao.InterromperProcessamento();
            }
            else if (_siTefTrasacaoPix != null)
            {
                _siTefTrasacaoPix.InterromperProcessamento();
            }
            var resposta = new StringBuilder();
            // Called with 64 and -1 even when neither processing object exists. All four out
            // values are discarded.
            ComandosSitef.ContinuaFuncaoSiTef(out _, out _, out _, out _, resposta, 64, -1);
        }

        public int ConcluirTransacao(string Nsu, InformacoesTransacao informacoes = null)
        {
            return 0;
        }

        public int DesfazTransacao(string Nsu)
        {
            return 0;
        }

        public bool Reimpressao(DadosTransacao dados, InformacoesTransacao informacoes = null)
        {
            return false;
        }

        public void FinalizarDpos(bool finalizarTransacao)
        {
            
        }

        public void IniciarFinalizarDpos(bool iniciar)
        {
            
        }

        public void AbrirTransacao()
        {
            
        }
       
        public void FecharTransacao()
        {

        }
    }
}
