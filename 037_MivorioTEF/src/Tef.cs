/*
 * Facade over the chosen TEF integrator. The constructor picks SiTef or DTef from TipoTef once and
 * subscribes to that integrator's five events. Each handler re-raises the matching event on this
 * class without a null check, so consumers must subscribe before any operation triggers it. Every
 * ITef call is forwarded unchanged. The only exception is InformarOpcaoTefAdminstrativo, which
 * drops empty options unless processing is external.
 */
using System;
using System.Text;
using System.Windows;
using Mivorio.TEF.Entidades;
using Mivorio.TEF.Entidades.Base;
using Mivorio.TEF.Entidades.Eventos;
using Mivorio.TEF.Integradores;
using Mivorio.TEF.Integradores.IntegracaoDTef;
using MessageBox = System.Windows.MessageBox;

namespace Mivorio.TEF
{
    public class Tef : ITef
    {

        /// <summary>
        /// Fixed at construction. Changing TipoTef on the shared settings object later does not
        /// switch the integrator, though ObterTipoTef would report the new value.
        /// </summary>
        private readonly ITef _integrador;
        private readonly InformacoesServidor _informacoesServidor;

        public Tef(InformacoesServidor informacoesServidor)
        {
            _informacoesServidor = informacoesServidor;
            // Must come after the settings assignment, because RetornarIntegrador reads
            // _informacoesServidor.
            _integrador = RetornarIntegrador();
        }

        public event AtualizarTextoOperadorEvento EventoAtualizarTexto;
        public event ImprimirEvento EventoImprimir;
        public event VerificarBandeiraEvento EventoVerificarBandeira;
        public event EntradaValoresEvento EventoEntradaValores;
        public event SelecionarOpcaoEvento EventoSelecionarOpcao;

        private ITef RetornarIntegrador()
        {
            ITef tef;
            // SiTef receives the settings; DTef receives the settings and false. Any other type
            // throws NotImplementedException out of the constructor.
            switch (_informacoesServidor.TipoTef)
            {
                case Empresarial.Entities.Faturamento.Enumeradores.TipoTef.SiTef:
                    tef = new SiTef(_informacoesServidor);
                    break;
                case Empresarial.Entities.Faturamento.Enumeradores.TipoTef.DTef:
                    tef = new DTef(_informacoesServidor, false);
                    break;
                default:
                    throw new NotImplementedException();
            }
            
            // All five subscriptions are made before the integrator is stored, so no integrator
            // event can fire without reaching this class.
            tef.EventoAtualizarTexto += LerMensagemIntegrador;
            tef.EventoVerificarBandeira += VerificarBandeira;
            tef.EventoEntradaValores += EntrarComValoresPinPad;
            tef.EventoSelecionarOpcao += SelecionarOpcao;
            tef.EventoImprimir += Imprimir;
            return tef;

        }

        private void EntrarComValoresPinPad(string titulo, string listaOpcoes
            , ref int opcaoEscolhida, ref string dadosDigitados, bool informarDados, int tamanhoMaximo = 0
            , bool campoData = false)
        {
            // Values the outer handler writes to the ref parameters flow back to the integrator
            // through this call.
            EventoEntradaValores(titulo, listaOpcoes, ref opcaoEscolhida, ref dadosDigitados, informarDados, tamanhoMaximo, campoData);
        }

        private void SelecionarOpcao(string titulo, ref StringBuilder descricaoRetorno, bool exibirCaixaPergunta = false)
        {
            // Passing the builder by ref lets the outer handler replace it, and the integrator
            // sees the replacement.
            EventoSelecionarOpcao(titulo, ref descricaoRetorno, exibirCaixaPergunta);
        }

        private void LerMensagemIntegrador(string mensagem, bool pix = false, bool exibirQrCode = false)
        {
            EventoAtualizarTexto(mensagem, pix, exibirQrCode);
        }

        private void Imprimir(string conteudo)
        {
            EventoImprimir(conteudo);
        }

        private void VerificarBandeira(string codigoBandeira, ConfirmacaoEvento confirmacao)
        {
            EventoVerificarBandeira(codigoBandeira, confirmacao);
        }

        public Empresarial.Entities.Faturamento.Enumeradores.TipoTef ObterTipoTef()
        {
            // Reads the current settings, not the integrator chosen at construction.
            return _informacoesServidor.TipoTef;
        }

        public InformacoesTransacao CancelarTransacao(DadosTransacao dados)
        {
            return _integrador.CancelarTransacao(dados);
        }

        public InformacoesTransacao EfetuarTransacao(DadosTransacao dados)
        {
            return _integrador.EfetuarTransacao(dados);
        }

        /// <summary>
        /// qrCodeCancelamento is forwarded to the integrator as received.
        /// </summary>
        public InformacoesTransacao EfetuarPix(DadosTransacao dados, bool qrCodeCancelamento = false)
        {
            return _integrador.EfetuarPix(dados, qrCodeCancelamento);
        }

        public void IniciarConexao()
        {
            _integrador.IniciarConexao();
        }

        public bool VerificandoPinPad()
        {
            return _integrador.VerificandoPinPad();
        }

        public void CancelarOperacao()
        {
            _integrador.CancelarOperacao();
        }

        public int ConcluirTransacao(string Nsu, InformacoesTransacao informacoes = null)
        {
            return _integrador.ConcluirTransacao(Nsu,informacoes);
        }

        public int DesfazTransacao(string Nsu)
        {
            return _integrador.DesfazTransacao(Nsu);
        }

        public bool Reimpressao(DadosTransacao dados, InformacoesTransacao informacoes = null)
        {
            return _integrador.Reimpressao(dados, informacoes);
        }

        public void IniciarFinalizarDpos(bool iniciar)
        {
            _integrador.IniciarFinalizarDpos(iniciar);
        }
        
        public void AbrirTransacao()
        {
            _integrador.AbrirTransacao();
        }

        public void BuscarOpcoesTefAdministrativo()
        {
            _integrador.BuscarOpcoesTefAdministrativo();
        }

        public void FecharTransacao()
        {
            _integrador.FecharTransacao();
        }

        public void InformarOpcaoTefAdminstrativo(string opcao, ref bool encerrouOperacao, bool processamentoExterno)
        {
            // Unless processamentoExterno is true, a null or empty option returns here without
            // reaching the integrator, and encerrouOperacao is left as the caller passed it.
            if(!processamentoExterno && string.IsNullOrEmpty(opcao))
                return;
            // With external processing, even an empty option is forwarded as received.
            _integrador.InformarOpcaoTefAdminstrativo(opcao, ref encerrouOperacao, processamentoExterno);
        }
    }
}
