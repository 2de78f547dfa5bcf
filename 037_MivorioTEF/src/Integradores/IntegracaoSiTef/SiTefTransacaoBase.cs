/*
 * Runs the interactive step loop of a SiTef transaction and leaves the meaning of each step to
 * subclasses, which supply Executar and LerRetornoProcessamentoTransacao.
 * RealizarProcessamentoTransacao hands the current command and field type to that reader and then
 * calls the library's continue function. It repeats until the library returns something other than
 * 10000 or the subclass sets _interromperProcessamento. The command, field type, sizes, status and
 * text buffer live in fields shared by the loop and the reader. Helpers copy returned fields into
 * InformacoesTransacao, format values, dates and times, and raise events so the host can show
 * text, ask for input, print or check the card brand.
 */
using Mivorio.TEF.Entidades;
using Mivorio.TEF.Entidades.Base;
using Mivorio.TEF.Entidades.Eventos;
using Mivorio.TEF.Integradores.Entidades.Enumeradores;
using Mivorio.TEF.Integradores.IntegracaoSiTef.Bibliotecas;
using System;
using System.Drawing;
using System.Reflection;
using System.Text;

namespace Mivorio.TEF.Integradores.IntegracaoSiTef
{
    public abstract class SiTefTransacaoBase
    {
        /// <summary>
        /// Builds the real native wrapper. Because the shared setup writes to the pin pad, merely
        /// creating an instance already calls the library.
        /// </summary>
        protected SiTefTransacaoBase(DadosTransacao dados)
        {
            _comandosSitef = new ComandosSitef();
            InciarDados(dados);
        }

        /// <summary>
        /// Accepts any IComandosSitef, so the native calls can be replaced. The pin pad message
        /// then goes through the given object.
        /// </summary>
        protected SiTefTransacaoBase(DadosTransacao dados, IComandosSitef comandosSitef)
        {
            _comandosSitef = comandosSitef;
            InciarDados(dados);
        }

        #region Campos
        /// <summary>
        /// _proximoComando and _tipoCampo hold what the last continue call returned, and the next
        /// loop pass hands them to the reader. All five integer fields are reset to 0 at the start
        /// of each run.
        /// </summary>
        protected int _proximoComando = 0;
        protected int _tipoCampo = 0;
        /// <summary>
        /// _retorno keeps the last stored status. 10000 keeps the loop going, 0 marks success, and
        /// -1 is set locally in the no-connection case.
        /// </summary>
        protected int _retorno = 0;
        protected int _tamanhoMaximo = 0;
        protected int _tamanhoMinimo = 0;
        protected DadosTransacao _dadosTransacao;
        /// <summary>
        /// Subclasses set this from the reader to leave the loop after the current pass. It is
        /// reset to false whenever a run begins.
        /// </summary>
        protected bool _interromperProcessamento = false;
        protected readonly IComandosSitef _comandosSitef;
        /// <summary>
        /// The library writes each step's text into this buffer, and the reader reads it or writes
        /// the operator's answer into it before the next call. A new builder replaces it at the
        /// start of each run.
        /// </summary>
        protected StringBuilder _textoRetorno = new StringBuilder();
        #endregion

        #region Eventos
        public event AtualizarTextoOperadorEvento EventoAtualizarTexto;
        public event VerificarBandeiraEvento EventoVerificarBandeira;
        public event EntradaValoresEvento EventoEntradaValores;
        public event SelecionarOpcaoEvento EventoSelecionarOpcao;
        public event ImprimirEvento EventoImprimir;
        #endregion

        #region Metodos Abstract

        public abstract InformacoesTransacao Executar();
        /// <summary>
        /// When the reader returns true, the loop blanks the buffer (unless the command is an input
        /// command) and continues with 0, storing the status. When it returns false, the loop
        /// continues with -1 and leaves _retorno unchanged.
        /// </summary>
        protected abstract bool LerRetornoProcessamentoTransacao(int proximoComando, int tipoCampo, ref InformacoesTransacao informacoes, ref StringBuilder descricaoRetorno, ref bool selecionouForma);

        #endregion

        #region Validar Bandeira

        /// <summary>
        /// Returns whatever Sucesso holds after the handler has run. With no handler attached,
        /// Sucesso is forced to true.
        /// </summary>
        private bool ValidarBandeira(string bandeira)
        {
            var validacao = new ConfirmacaoEvento();
            ValidarBandeiraEvento(bandeira, validacao);

            return validacao.Sucesso;
        }

        #endregion // ValidarBandeira

        #region Métodos Privados/Protegidos

        private void InciarDados(DadosTransacao dados)
        {
            _dadosTransacao = dados;
            // Runs from both constructors, so the pin pad shows this text before any transaction
            // starts.
            _comandosSitef.EscreveMensagemPinPad("|Mivorio Sistemas|");
        }

        /// <summary>
        /// F2 follows the current culture, so the separator may already be a comma. Replace only
        /// turns a point into one, giving a comma either way.
        /// </summary>
        protected string TratarValorTransacao(decimal valor)
        {
            // Rounding uses the default to-even midpoint rule, so 12.345 becomes 12.34, which is
            // sent as "12,34"; no group separator, so 1234.5 is sent as "1234,50".
            return Math.Round(valor, 2).ToString("F2").Replace(".", ",");
        }

        protected string TratarHoraTransacao(DateTime data)
        {
            // Uses a 24-hour clock with zero padding, so 9:05:07 PM gives 210507.
            return data.ToString("HHmmss");
        }

        protected string TratarDataTransacao(DateTime data)
        {
            // Produces eight digits, year then zero-padded month and day, so the seventh day of
            // the third month ends in 0307.
            return data.ToString("yyyyMMdd");
        }

        /// <summary>
        /// Each run starts from clean state and copies the launch code, installment count and
        /// credit flag into the result before looping.
        /// </summary>
        protected InformacoesTransacao RealizarProcessamentoTransacao()
        {
            InformacoesTransacao retorno = new InformacoesTransacao();
            _proximoComando = 0;
            _tipoCampo = 0;
            _retorno = 0;
            _tamanhoMaximo = 0;
            _tamanhoMinimo = 0;
            _textoRetorno = new StringBuilder();
            bool selecionouForma = false;

            retorno.CodigoLancamento = _dadosTransacao.CodigoLancamento;
            retorno.QuantidadeParcelas = _dadosTransacao.QuantidadeParcelas;
            retorno.TransacaoCredito = _dadosTransacao.TransacaoCredito;

            _interromperProcessamento = false;

            // The first pass uses command 0 and field type 0 with an empty buffer of length 0. The
            // loop exits as soon as _retorno is not 10000, so a single continue call returning 0
            // ends the run as a success.
            while (true)
            {
                // Command 22 with exactly this buffer text is caught before the reader sees it.
                // Setting _retorno to -1 ends the loop and marks the run as failed.
                if (_proximoComando == 22 &&
                    _textoRetorno.ToString() == "Sem conexao Servidor")
                {
                    retorno.DescricaoErro = "Sem conexao Servidor";
                    _retorno = -1;
                }
                else if (!LerRetornoProcessamentoTransacao(_proximoComando, _tipoCampo, ref retorno, ref _textoRetorno, ref selecionouForma))
                {
                    // This call's status is not stored, so whether the loop goes on depends on the
                    // value left by the previous pass. On the very first pass that value is 0,
                    // which ends the loop.
                    _comandosSitef.ContinuaFuncaoSiTef(out _proximoComando,
                                                        out _tipoCampo,
                                                        out _tamanhoMinimo,
                                                        out _tamanhoMaximo,
                                                        _textoRetorno,
                                                        _textoRetorno.Length,
                                                        -1);
                }
                else
                {
                    // InformacoesSitef.ComandosSitef turns the numeric command into a
                    // ComandosSiTef value, from which TratarMensagem decides whether to blank the
                    // buffer. This call's status is stored and decides whether the loop exits.
                    TratarMensagem(ref _textoRetorno, InformacoesSitef.ComandosSitef[_proximoComando]);
                    _retorno = _comandosSitef.ContinuaFuncaoSiTef(out _proximoComando,
                                                                    out _tipoCampo,
                                                                    out _tamanhoMinimo,
                                                                    out _tamanhoMaximo,
                                                                    _textoRetorno,
                                                                    _textoRetorno.Length,
                                                                    0);


                }

                if (_interromperProcessamento)
                    break;
                else if (_retorno != 10000)
                    break;
            }

            // Only a final status of 0 counts as success. An interruption, -1 or any other code
            // leaves it false and skips finalization.
            retorno.ProcessamentoComSucesso = (_retorno == 0);

            //Se finalizou tudo com sucesso.
            if (retorno.ProcessamentoComSucesso)
            {
                // Passing 1 confirms, with the launch code, date and time formatted by the helpers
                // above. No cancel call is made here when the run fails.
                _comandosSitef.FinalizaFuncaoSiTef(1,
                                                    _dadosTransacao.CodigoLancamento.ToString(),
                                                    TratarDataTransacao(_dadosTransacao.Data),
                                                    TratarHoraTransacao(_dadosTransacao.Data),
                                                    string.Empty);
            }

            return retorno;
        }

        protected void ExibirQrCode(Image imagem)
        {
            // The folder is derived by removing Mivorio.TEF.dll from the running assembly's path.
            // The PNG therefore lands beside that DLL only when the assembly carries that name.
            imagem.Save(Assembly.GetExecutingAssembly().Location.Replace("Mivorio.TEF.dll", string.Empty) + "QrCodePixEmpresarial.png");
            // The image is disposed here, so the caller must not use it after this call.
            imagem.Dispose();
        }

        protected void AtualizarTexto(string texto, bool pix = false, bool exibirQrCode = false)
        {
            // The event is invoked without a null check, so a handler must be attached before any
            // step reaches this. The same holds for Imprimir, InfomarDadosMenuAdministrativo and
            // InformarValores.
            EventoAtualizarTexto(texto, pix, exibirQrCode);
        }

        protected void Imprimir(string texto)
        {
            EventoImprimir(texto);
        }

        protected void ValidarBandeiraEvento(string bandeira, ConfirmacaoEvento confirmacao)
        {
            // Unlike the other events, having no handler here counts as approval.
            if (EventoVerificarBandeira != null)
                EventoVerificarBandeira(bandeira, confirmacao);
            else
                confirmacao.Sucesso = true;
        }

        protected bool LerInformacoesComandoSiTef(ref InformacoesTransacao informacoes, int tipoCampo, StringBuilder descricaoRetorno)
        {
            // Copies one returned field into the result according to its type. Unknown types are
            // ignored and return true. NSU values keep any surrounding spaces, while the other
            // fields are trimmed.
            switch ((TipoCampoSiTef)tipoCampo)
            {
                case TipoCampoSiTef.Nsu:
                    informacoes.Nsu = string.Copy(descricaoRetorno.ToString());
                    break;
                case TipoCampoSiTef.NsuHost:
                    informacoes.NsuHost = string.Copy(descricaoRetorno.ToString());
                    break;
                case TipoCampoSiTef.NsuFepas:
                    informacoes.NsuFepas = string.Copy(descricaoRetorno.ToString());
                    break;
                case TipoCampoSiTef.ReciboTransacao:
                    informacoes.ReciboOperadora = descricaoRetorno.ToString().Trim();
                    break;
                case TipoCampoSiTef.NumeroCartao:
                    informacoes.NumeroCartao = descricaoRetorno.ToString().Trim();
                    break;
                case TipoCampoSiTef.NomeCartao:
                    informacoes.NomeCartao = descricaoRetorno.ToString().Trim();
                    break;
                case TipoCampoSiTef.BandeiraCartao:
                    informacoes.Bandeira = descricaoRetorno.ToString().Trim();
                    break;
                case TipoCampoSiTef.CarteiraDigitalSelecionada:
                    AtualizarTexto($"Carteira Digital Selecionada {descricaoRetorno}");
                    break;
                case TipoCampoSiTef.BandeiraSitef:
                    informacoes.CodigoBandeiraSitef = descricaoRetorno.ToString().Trim();
                    // Only the brand code can stop the flow: a failed brand check returns false to
                    // the reader.
                    return ValidarBandeira(informacoes.CodigoBandeiraSitef);
            }

            return true;
        }

        protected void InfomarDadosMenuAdministrativo(string titulo, ref StringBuilder descricaoRetorno, bool exibirCaixaPergunta = false)
        {
            // descricaoRetorno is passed by ref, so the handler can change or replace the buffer
            // that goes back to the library.
            EventoSelecionarOpcao(titulo, ref descricaoRetorno, exibirCaixaPergunta);
        }

        protected void InformarValores(string titulo, string listaOpcoes, ref int opcaoEscolhida, ref string dadosDigitados, bool informarDados, int tamanhoMaximo = 0, bool informarData = false)
        {
            // opcaoEscolhida and dadosDigitados come back through ref, carrying the operator's
            // choice and typed text.
            EventoEntradaValores(titulo, listaOpcoes, ref opcaoEscolhida, ref dadosDigitados, informarDados, tamanhoMaximo, informarData);
        }

        private void TratarMensagem(ref StringBuilder mensagem, ComandosSiTef comando)
        {
            // For these input commands the empty branch leaves the buffer as the reader filled it,
            // so the answer reaches the library.
            if (comando == ComandosSiTef.InformarOpcao ||
                comando == ComandosSiTef.InformarDado ||
                comando == ComandosSiTef.InformarValorTransacao)
            {
            }
            else
            {
                mensagem.Clear();
                // Every other command gets a blank buffer of 2000 spaces, and its Length is then
                // passed as the room the library may write into.
                mensagem.Append("".PadRight(2000));
            }
        }

        #endregion
    }
}
