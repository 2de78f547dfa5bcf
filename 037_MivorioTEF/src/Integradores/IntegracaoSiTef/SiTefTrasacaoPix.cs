namespace Mivorio.TEF.Integradores.IntegracaoSiTef
{
    using Mivorio.TEF.Entidades.Base;
    using System;
    using System.IO;
    using System.Reflection;
    using System.Text;

    using Mivorio.TEF.Integradores.Entidades.Enumeradores;
    using Mivorio.TEF.Integradores.IntegracaoSiTef.Bibliotecas;

    /// <summary>
    /// Runs an instant-payment (QR code) sale. It differs from card sales in wallet selection, QR
    /// text handling and the display flag passed to AtualizarTexto.
    /// </summary>
    internal class SiTefTrasacaoPix : SiTefTransacaoBase
    {
        /// <summary>
        /// Realiza a verificação do retorno da comunicação SiTef.
        /// </summary>
        /// <param name="proximoComando">Próximo comando a ser executado.</param>
        /// <param name="tipoCampo">Tipo do campo das informaçãoes.</param>
        /// <param name="informacoes">Dados recebidos pelo SiTef.</param>
        /// <param name="descricaoRetorno">Descrição do retorno.</param>
        /// <param name="selecionouForma">Se a forma de pagamento foi selecionada no Sitef.</param>
        protected override bool LerRetornoProcessamentoTransacao(int proximoComando, int tipoCampo, ref InformacoesTransacao informacoes, ref StringBuilder descricaoRetorno, ref bool selecionouForma)
        {
            if (!InformacoesSitef.ComandosSitef.ContainsKey(proximoComando))
            {
                return true;
            }

            // For field type 7 the buffer is replaced before the switch, so the command handlers
            // below see the wallet answer, not the returned text.
            if (tipoCampo == 7)
            {
                InformarDadosFormaPagamento(ref descricaoRetorno, ref selecionouForma);
            }

            switch (InformacoesSitef.ComandosSitef[proximoComando])
            {
                case ComandosSiTef.LerInformacoes:
                    return LerInformacoesComandoSiTef(ref informacoes, tipoCampo, descricaoRetorno);
                case ComandosSiTef.EscreverTexto:
                    AtualizarTexto(descricaoRetorno.ToString().Trim(), true, false);
                    break;
                case ComandosSiTef.LimparTexto:
                    AtualizarTexto("", true, false);
                    break;
                case ComandosSiTef.LerMessagemErro:
                    // Unlike card sales, the error text is only stored, not shown.
                    informacoes.DescricaoErro = descricaoRetorno.ToString().Trim();
                    break;
                case ComandosSiTef.InformarDado:
                    descricaoRetorno.Clear();
                    descricaoRetorno.Append(_dadosTransacao.QuantidadeParcelas.ToString());
                    break;
                case ComandosSiTef.InformarOpcao:
                    InformarDadosFormaPagamento(ref descricaoRetorno, ref selecionouForma);
                    selecionouForma = true;
                    break;
                case ComandosSiTef.QrCode:
                    // Saves the raw QR text, then replaces the buffer with a scan prompt.
                    TratarExibicaoQrCode(descricaoRetorno);
                    break;
                case ComandosSiTef.RemoverQrCode:
                    AtualizarTexto("", true, false);
                    break;
                case ComandosSiTef.InformarValorTransacao:
                    if (tipoCampo == 504)
                    {
                        descricaoRetorno.Clear();
                        descricaoRetorno.Append("0,00");
                    }
                    else
                    {
                        descricaoRetorno.Clear();
                        descricaoRetorno.Append(TratarValorTransacao(_dadosTransacao.Valor));
                    }
                    break;
            }

            return true;
        }

        /// <summary>
        /// Trata a exibição do QrCode.
        /// </summary>
        /// <param name="descricaoRetorno">Descrição do retorno.</param>
        private void TratarExibicaoQrCode(StringBuilder descricaoRetorno)
        {
            // Must run before Clear, which discards the QR text.
            SalvarStringQrCode(descricaoRetorno.ToString());

            descricaoRetorno.Clear();
            descricaoRetorno.AppendLine("Aponte Seu Dispositivo Para Tela,");
            descricaoRetorno.AppendLine("Para Realizar a Leitura do QrCode");
            AtualizarTexto(descricaoRetorno.ToString(), true, true);
        }

        /// <summary>
        /// Salva a string utilizada para a exibição do QrCode.
        /// </summary>
        /// <param name="sQrCode">Descrição para gerar o QrCode.</param>
        private void SalvarStringQrCode(string sQrCode)
        {
            // The file goes next to the executing assembly: "Mivorio.TEF.dll" is cut from its
            // path and the text file name is appended.
            string sCaminhoArquivo = Assembly.GetExecutingAssembly().Location.Replace("Mivorio.TEF.dll", "") + "QrCodePixEmpresarial.txt";
            // Only the latest QR text is kept.
            if (File.Exists(sCaminhoArquivo))
            {
                File.Delete(sCaminhoArquivo);
            }

            // StreamWriter writes UTF-8 by default. WriteLine adds a line terminator after the
            // text.
            using (StreamWriter tw = new StreamWriter(sCaminhoArquivo))
            {
                tw.WriteLine(sQrCode);
            }
        }

        /// <summary>
        /// Informa a forma de pagamento da comunicação com o SiTef.
        /// </summary>
        /// <param name="descricaoRetorno">Descrição do retorno.</param>
        /// <param name="selecionouForma">Se a forma de pagamento foi selecionada no Sitef.</param>
        private void InformarDadosFormaPagamento(ref StringBuilder descricaoRetorno, ref bool selecionouForma)
        {
            descricaoRetorno.Clear();

            // The first option answer is "7". Later ones send the wallet number from the
            // transaction data.
            descricaoRetorno.Append(!selecionouForma ? "7" : _dadosTransacao.NumeroCarteiraDigital);
        }

        /// <summary>
        /// Construtor da classe.
        /// </summary>
        /// <param name="dados">Parâmetros necessários para a realização da transação SiTef.</param>
        public SiTefTrasacaoPix(DadosTransacao dados) :
            base(dados)
        {
        }

        /// <summary>
        /// Construtor da classe.
        /// </summary>
        /// <param name="dados">Dados da transação realizada.</param>
        /// <param name="comandosSitef">Comando que auxiliam para a integração com o Sitef.</param>
        public SiTefTrasacaoPix(DadosTransacao dados, IComandosSitef comandosSitef) :
            base(dados, comandosSitef)
        {
        }

        /// <summary>
        /// Interrompe o processamento.
        /// </summary>
        public void InterromperProcessamento()
        {
            _interromperProcessamento = true;
        }

        /// <summary>
        /// Realiza a chamada da função de iniciar da biblioteca de comunicação.
        /// </summary>
        public override InformacoesTransacao Executar()
        {
            // Function 122 starts the instant-payment sale. "{DevolveStringQRCode=1}" is passed
            // only when the QR code is not shown on screen.
            _comandosSitef.IniciaFuncaoSiTef(122, TratarValorTransacao(_dadosTransacao.Valor), _dadosTransacao.CodigoLancamento.ToString(), TratarDataTransacao(_dadosTransacao.Data),
                                                   TratarHoraTransacao(_dadosTransacao.Data), _dadosTransacao.NomeUsuario, !_dadosTransacao.ExibirQrCodeTela ? "{DevolveStringQRCode=1}" : "");

            return RealizarProcessamentoTransacao();
        }
    }
}
