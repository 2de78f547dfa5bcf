namespace Mivorio.TEF.Integradores.IntegracaoSiTef
{
    using System.Text;
    using Mivorio.TEF.Entidades.Base;
    using Mivorio.TEF.Integradores.Entidades.Enumeradores;
    using Mivorio.TEF.Integradores.IntegracaoSiTef.Bibliotecas;
    using System.Linq;
    using System.Drawing;
    using System.Drawing.Printing;

    /// <summary>
    /// Runs the terminal's administrative menu. BuscarOpcoesTef starts the session, and
    /// InformarOpcaoTefAdminstrativo only continues it, so BuscarOpcoesTef must be called first.
    /// </summary>
    public class SiTefTransacaoAdministrativo : SiTefTransacaoBase
    {
        /// <summary>
        /// Set once a returned text contains "RETIRE" (any case) or "Atualizando Reg.". This class
        /// never resets it, so every later RemoverDadosTela command also ends the operation.
        /// </summary>
        private bool _removerDadoTela;
        /// <summary>
        /// When true, the caller handles the text display itself, and EscreverTexto does not pause
        /// the loop.
        /// </summary>
        private bool _processarExterno;
        private bool _atualizandoTabelas;

        public SiTefTransacaoAdministrativo(DadosTransacao dados) :
            base(dados)
        {
        }

        public SiTefTransacaoAdministrativo(DadosTransacao dados, IComandosSitef comandosSitef) :
            base(dados, comandosSitef)
        {
        }

        /// <summary>
        /// Processa o retorno de acordo com o comando enviado na resposta do sitef.
        /// </summary>
        /// <param name="proximoComando">Comando com a referência para o processamento.</param>
        /// <param name="tipoCampo">Tipo do campo.</param>
        /// <param name="descricaoRetorno">Descrição do retorno.</param>
        /// <param name="aguardar">Se o thread encotra-se em suspence</param>
        /// <param name="encerrar">Se necessita realizar o encerramento da opção selecionada.</param>
        private void ProcessarRetorno(int proximoComando, int tipoCampo, ref StringBuilder descricaoRetorno, ref string titulo, ref bool aguardar, ref bool encerrar)
        {
            // Commands missing from the administrative map are ignored and aguardar stays false,
            // so the caller keeps calling ContinuaFuncaoSiTef.
            if (!InformacoesSitef.ComandosSitefAdministrativo.ContainsKey(proximoComando))
            {
                return;
            }

            int indiceTipoDado = 0;
            string dadosDigitados = "";
            // ToUpper applies only to the first check. The "Atualizando Reg." match is
            // case-sensitive.
            if (descricaoRetorno.ToString().ToUpper().Contains("RETIRE") ||
                descricaoRetorno.ToString().Contains("Atualizando Reg."))
            {
                _removerDadoTela = true;
            }

            switch (InformacoesSitef.ComandosSitefAdministrativo[proximoComando])
            {
                case ComandosSiTef.LerInformacoes:
                    // The transaction receipt (ReciboTransacao) is printed, and the option ends.
                    if (tipoCampo == (int)TipoCampoSiTef.ReciboTransacao)
                    {
                        Imprimir(descricaoRetorno.ToString());
                        aguardar = true;
                        encerrar = true;
                        return;
                    }

                    break;
                case ComandosSiTef.SelecionarOpcao:
                    // The menu header text becomes the title shown with the next options.
                    titulo = descricaoRetorno.ToString();
                    break;
                case ComandosSiTef.EscreverTexto:
                    EscreverTexto();
                    // With external processing the loop keeps going after the text is shown.
                    // Otherwise it pauses for the caller.
                    aguardar = !_processarExterno;
                    return;
                case ComandosSiTef.InformarDado:
                case ComandosSiTef.InformarValorTransacao:
                    // The supervisor code (CodigoSupervisor) falls through without asking the user,
                    // so the buffer goes back as it was returned.
                    if (tipoCampo != (int)TipoCampoSiTef.CodigoSupervisor)
                    {
                        // Prompts the user with the returned text. The buffer is then replaced
                        // with the formatted entry, which the next ContinuaFuncaoSiTef call sends
                        // back.
                        InformarValores(descricaoRetorno.ToString(), "", ref indiceTipoDado, ref dadosDigitados, true);
                        TratarValor(ref descricaoRetorno, tipoCampo, dadosDigitados);
                        return;
                    }
                    break;
                case ComandosSiTef.InformarOpcao:
                    aguardar = true;
                    encerrar = false;
                    return;
                case ComandosSiTef.RemoverDadosTela:
                    // A remove-screen command ends the operation only after a "RETIRE" or
                    // "Atualizando Reg." message.
                    if (_removerDadoTela)
                    {
                        aguardar = _removerDadoTela;
                        encerrar = _removerDadoTela;
                        return;
                    }
                    break;
                case ComandosSiTef.LimparTexto:
                    // After the clear, the next loop pass refills the buffer with 2000 spaces
                    // before calling SiTef.
                    descricaoRetorno.Clear();
                    return;
                case ComandosSiTef.InformarPergunta:
                    // Here descricaoRetorno is _textoRetorno itself, passed by ref, so the title
                    // is the question text. aguardar stays false, so the answer is sent on the
                    // next pass.
                    titulo = _textoRetorno.ToString();
                    InfomarDadosMenuAdministrativo(titulo, ref _textoRetorno, true);
                    return;
                case ComandosSiTef.LerMessagemErro:
                    // An error message ends the operation, and the menu is not shown again.
                    AtualizarTexto(descricaoRetorno.ToString(), false, false);
                    aguardar = true;
                    encerrar = true;
                    return;
            }
        }

        /// <summary>
        /// Trata os dados digitados.
        /// </summary>
        /// <param name="descricaoRetorno">Descrição do retorno.</param>
        /// <param name="tipoCampo">Tipo do campo.</param>
        /// <param name="dadosDigitados">Descrição do dado digitado.</param>
        private void TratarValor(ref StringBuilder descricaoRetorno, int tipoCampo, string dadosDigitados)
        {
            // Cleared first so the answer replaces the prompt text instead of being appended to
            // it.
            descricaoRetorno.Clear();
            if (tipoCampo == 146)
            {
                // Parsing and F2 formatting both use the current culture, and any '.' in the
                // result becomes ','. Under en-US, "12.5" becomes "12,50". Input that is not
                // numeric throws.
                descricaoRetorno.Append(System.Math.Round(System.Convert.ToDecimal(dadosDigitados.ToString()), 2).ToString("F2").Replace(".", ","));
                return;
            }

            if (tipoCampo == (int)TipoCampoSiTef.DocumentoTransacao)
            {
                // Document answers always start with "999": "12345" becomes "99912345", and
                // "99912345" is sent unchanged.
                descricaoRetorno.Append(dadosDigitados.StartsWith("999") ? dadosDigitados : "999" + dadosDigitados);
                return;
            }

            if (tipoCampo == (int)TipoCampoSiTef.DataTransacao)
            {
                // Slashes are removed from the date, so "12/25" becomes "1225".
                descricaoRetorno.Append(dadosDigitados.Replace("/", ""));
                return;
            }

            descricaoRetorno.Append(dadosDigitados);
        }

        /// <summary>
        /// Escreve o texto recebido.
        /// </summary>
        private void EscreverTexto()
        {
            AtualizarTexto(_textoRetorno.ToString(), false, true);
        }

        private void Print_Page(object sender, PrintPageEventArgs e)
        {
            Font printFont = new Font("Courier New", 12);

            e.Graphics.DrawString("Microsoft Print to PDF", printFont, Brushes.Black, 0, 0);
        }

        /// <summary>
        /// Opens the administrative menu; the choices then go through InformarOpcaoTefAdminstrativo.
        /// </summary>
        public override InformacoesTransacao Executar()
        {
            BuscarOpcoesTef();
            return new InformacoesTransacao();
        }

        /// <summary>
        /// Handles one library step as the administrative dialogue does; the step never rejects.
        /// </summary>
        protected override bool LerRetornoProcessamentoTransacao(int proximoComando, int tipoCampo, ref InformacoesTransacao informacoes, ref StringBuilder descricaoRetorno, ref bool selecionouForma)
        {
            string titulo = "";
            bool aguardar = false;
            bool encerrar = false;
            ProcessarRetorno(proximoComando, tipoCampo, ref descricaoRetorno, ref titulo, ref aguardar, ref encerrar);
            return true;
        }

        /// <summary>
        /// Busca a opções no SiTef.
        /// </summary>
        public void BuscarOpcoesTef()
        {
            StringBuilder retornar = new StringBuilder();
            // The 2000 spaces give the library room to write its reply. The buffer length is
            // passed as its size.
            retornar.Append("".PadRight(2000));

            // Function 110 opens the administrative session with the transaction amount, code,
            // date, time and user.
            _comandosSitef.IniciaFuncaoSiTef(110, TratarValorTransacao(_dadosTransacao.Valor), _dadosTransacao.CodigoLancamento.ToString(),
                TratarDataTransacao(_dadosTransacao.Data), TratarHoraTransacao(_dadosTransacao.Data), _dadosTransacao.NomeUsuario, string.Empty);

            string titulo = "";
            // The same buffer is sent and received on every call. When command 4 comes back, its
            // text is kept as the title before the next call overwrites it.
            while (_proximoComando != 21)
            {
                if (_proximoComando == 4)
                {
                    titulo = retornar.ToString();
                }

                _retorno = _comandosSitef.ContinuaFuncaoSiTef(out _proximoComando, out _tipoCampo, out _tamanhoMinimo, out _tamanhoMaximo, retornar, retornar.Length, 0);
            }

            // The buffer now holds the text returned with command 21.
            InfomarDadosMenuAdministrativo(titulo, ref retornar);
        }

        /// <summary>
        /// Informa a opção selecionada das operações administrativas no SiTef.
        /// </summary>
        /// <param name="opcao">Descrição da opção de acordo com a selecionada da lista.</param>
        public void InformarOpcaoTefAdminstrativo(StringBuilder opcao, ref bool encerrouOperacao, bool processarExterno)
        {
            // The caller's builder is shared, not copied, and SiTef replies are written into it.
            _textoRetorno = opcao;
            _processarExterno = processarExterno;
            string titulo = "";
            bool aguardar = false;
            encerrouOperacao = false;

            // Loops until ProcessarRetorno asks to pause. encerrouOperacao then tells whether the
            // option finished.
            while (!aguardar)
            {
                // An empty buffer would leave the library no room for its reply.
                if (string.IsNullOrEmpty(_textoRetorno.ToString()))
                {
                    _textoRetorno.Append("".PadRight(2000));
                }

                _retorno = _comandosSitef.ContinuaFuncaoSiTef(out _proximoComando, out _tipoCampo, out _tamanhoMinimo, out _tamanhoMaximo, _textoRetorno, _textoRetorno.Length, 0);
                ProcessarRetorno(_proximoComando, _tipoCampo, ref _textoRetorno, ref titulo, ref aguardar, ref encerrouOperacao);
            }

            // If the option has not ended, the next menu is shown with the last title received.
            if (!encerrouOperacao)
            {
                InfomarDadosMenuAdministrativo(titulo, ref _textoRetorno);
            }
        }
    }
}
