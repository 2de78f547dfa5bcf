namespace Mivorio.TEF.Integradores.IntegracaoSiTef
{
    using System.Text;
    using Mivorio.TEF.Entidades.Base;
    using Mivorio.TEF.Integradores.Entidades.Enumeradores;
    using Mivorio.TEF.Integradores.IntegracaoSiTef.Bibliotecas;


    /// <summary>
    /// Classe de controle da comunicação com o Sitef na modalidade com cartões de crédito/débito.
    /// </summary>
    public class SiTefTrasacao : SiTefTransacaoBase
    {
        /// <summary>
        /// Inicaliza os parâmetros da Classe.
        /// </summary>
        /// <param name="dados">Dados necessários para a realização da transação no Sitef.</param>

        public SiTefTrasacao(DadosTransacao dados) :
            base(dados)
        {
        }

        /// <summary>
        /// Inicaliza os parâmetros da Classe.
        /// </summary>
        /// <param name="dados">Dados necessários para a realização da transação no Sitef.</param>
        public SiTefTrasacao(DadosTransacao dados, IComandosSitef comandosSitef) :
            base(dados, comandosSitef)
        {
        }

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
            // Unknown commands are skipped, and processing continues.
            if (!InformacoesSitef.ComandosSitef.ContainsKey(proximoComando))
            {
                return true;
            }

            switch (InformacoesSitef.ComandosSitef[proximoComando])
            {
                case ComandosSiTef.LerInformacoes:
                    // Only this command can stop processing, by returning the result of
                    // LerInformacoesComandoSiTef.
                    return LerInformacoesComandoSiTef(ref informacoes, tipoCampo, descricaoRetorno);
                case ComandosSiTef.EscreverTexto:
                    AtualizarTexto(descricaoRetorno.ToString().Trim(), false, false);
                    break;
                case ComandosSiTef.LimparTexto:
                    AtualizarTexto("", false, false);
                    break;
                case ComandosSiTef.LerMessagemErro:
                    // Stored in the result as well as shown, so the caller can report the failure.
                    informacoes.DescricaoErro = descricaoRetorno.ToString().Trim();
                    AtualizarTexto(descricaoRetorno.ToString().Trim(), false, false);
                    break;
                case ComandosSiTef.InformarDado:
                    descricaoRetorno.Clear();
                    // In card sales, every data request is answered with the instalment count.
                    descricaoRetorno.Append(_dadosTransacao.QuantidadeParcelas.ToString());
                    break;
                case ComandosSiTef.InformarOpcao:
                    InformarDadosFormaPagamento(ref descricaoRetorno, ref selecionouForma);
                    // The first option answer chooses credit or debit. Setting the flag makes
                    // every later option request get the cash-or-instalments answer.
                    selecionouForma = true;
                    break;
                case ComandosSiTef.InformarValorTransacao:
                    // A value request with field type 504 is answered with "0,00". Every other
                    // value request gets the sale amount.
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
        /// Informa a forma de pagamento da comunicação com o SiTef.
        /// </summary>
        /// <param name="descricaoRetorno">Descrição do retorno.</param>
        /// <param name="selecionouForma">Se a forma de pagamento foi selecionada no Sitef.</param>
        private void InformarDadosFormaPagamento(ref StringBuilder descricaoRetorno, ref bool selecionouForma)
        {
            descricaoRetorno.Clear();
            // A credit sale in instalments answers "3" first, then "2" on each later request.
            if (!selecionouForma)
            {
                descricaoRetorno.Append(_dadosTransacao.TransacaoCredito ? "3" : "2");
            }
            else
            {
                descricaoRetorno.Append(_dadosTransacao.PagamentoAVista ? "1" : "2");
            }
        }

        /// <summary>
        /// Interrompe o processamento.
        /// </summary>
        public void InterromperProcessamento()
        {
            // Only raises the flag. No library call is made here.
            _interromperProcessamento = true;
        }

        /// <summary>
        /// Realiza a chamada da função de iniciar da biblioteca de comunicação.
        /// </summary>
        public override InformacoesTransacao Executar()
        {
            // Function 0 starts the card sale. The rest of the exchange runs in
            // RealizarProcessamentoTransacao.
            _comandosSitef.IniciaFuncaoSiTef(0, TratarValorTransacao(_dadosTransacao.Valor), _dadosTransacao.CodigoLancamento.ToString(),
              TratarDataTransacao(_dadosTransacao.Data), TratarHoraTransacao(_dadosTransacao.Data), _dadosTransacao.NomeUsuario, "");

            return RealizarProcessamentoTransacao();
        }
    }
}
