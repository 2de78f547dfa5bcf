/*
 * Cancels an earlier SiTef transaction. Executar starts a SiTef function chosen from the credit
 * and Pix flags, then returns the result of the inherited RealizarProcessamentoTransacao. The
 * LerRetornoProcessamentoTransacao override maps each command code SiTef sends to an action. It
 * shows or clears operator text, stores read information, and answers data prompts with the
 * original date, the host NSU or a fixed supervisor code. Replies are written into the shared
 * descricaoRetorno buffer.
 */
using System.Text;
using Mivorio.TEF.Entidades.Base;
using Mivorio.TEF.Integradores.Entidades.Enumeradores;
using Mivorio.TEF.Integradores.IntegracaoSiTef.Bibliotecas;

namespace Mivorio.TEF.Integradores.IntegracaoSiTef
{
    public class SiTefCancelamento : SiTefTransacaoBase
    {

        public SiTefCancelamento(DadosTransacao dados)
            : base(dados)
        {

        }

        public SiTefCancelamento(DadosTransacao dados, IComandosSitef comandosSitef)
            : base(dados, comandosSitef)
        {
        }

        protected override bool LerRetornoProcessamentoTransacao(
            int proximoComando, int tipoCampo, ref InformacoesTransacao informacoes, ref StringBuilder descricaoRetorno, ref bool selecionouForma)
        {
            // Unknown codes are not an error. The method returns true, exactly as it does for
            // every handled case.
            if (!InformacoesSitef.ComandosSitef.ContainsKey(proximoComando))
            {
                return true;
            }

            switch (InformacoesSitef.ComandosSitef[proximoComando])
            {
                case ComandosSiTef.LerInformacoes:
                    // The base helper copies the field identified by tipoCampo from the buffer
                    // into informacoes.
                    LerInformacoesComandoSiTef(ref informacoes, tipoCampo, descricaoRetorno);
                    break;
                case ComandosSiTef.EscreverTexto:
                    // For text commands, the buffer holds the message itself. It is trimmed before
                    // the operator sees it.
                    AtualizarTexto(descricaoRetorno.ToString().Trim());
                    break;
                case ComandosSiTef.LimparTexto:
                    AtualizarTexto("");
                    break;
                case ComandosSiTef.InformarDado:
                    // Clearing first leaves only the answer in the buffer, not the prompt text
                    // SiTef put there.
                    descricaoRetorno.Clear();
                    descricaoRetorno.Append(RetornarDado(tipoCampo));
                    break;
                case ComandosSiTef.InformarValorTransacao:
                    descricaoRetorno.Clear();
                    // Uses the same value formatting as the start call in Executar, so both carry
                    // an identical amount.
                    descricaoRetorno.Append(TratarValorTransacao(_dadosTransacao.Valor));
                    break;
                case ComandosSiTef.EscreberRecibo:
                    
                    break;
                case ComandosSiTef.LerNSU:
                    break;
                // An option prompt is answered like a data prompt: RetornarDado decides by field
                // type.
                case ComandosSiTef.InformarOpcao:
                    descricaoRetorno.Clear();
                    descricaoRetorno.Append(RetornarDado(tipoCampo));
                    break;
            }
            return true;
        }

        

        /// <summary>
        /// Day, month, four-digit year, no separators. For example, day 5 of month 3 gives "0503"
        /// followed by the year.
        /// </summary>
        private string TratarDataTransacaoCancelamento(System.DateTime data)
        {
            return data.ToString("ddMMyyyy");
        }

        /// <summary>
        /// Any field type other than the three below gets an empty string as its answer.
        /// </summary>
        private string RetornarDado(int tipoCampo)
        {
            switch ((TipoCampoSiTef)tipoCampo)
            {
                case TipoCampoSiTef.DataTransacao:
                    return TratarDataTransacaoCancelamento(_dadosTransacao.Data);
                case TipoCampoSiTef.DocumentoTransacao:
                    return _dadosTransacao.NsuHost;
                case TipoCampoSiTef.CodigoSupervisor:
                    // A fixed literal, sent whenever SiTef asks for the supervisor code.
                    return "0000";
                default:
                    return "";
            }
        }

        public override InformacoesTransacao Executar()
        {
            // The function code is 210 for credit, otherwise 123 for Pix, otherwise 211 for debit.
            // Credit wins if both flags are set.
            var funcaoDebitoOuPix = _dadosTransacao.TransacaoPix ? 123 : 211;

            // Date and time are both taken from the one Data value. The launch code is sent as
            // text, and the last argument is empty.
            _comandosSitef.IniciaFuncaoSiTef((_dadosTransacao.TransacaoCredito) ? 210 : funcaoDebitoOuPix,
                TratarValorTransacao(_dadosTransacao.Valor), _dadosTransacao.CodigoLancamento.ToString(),
                TratarDataTransacao(_dadosTransacao.Data),
                TratarHoraTransacao(_dadosTransacao.Data),
                _dadosTransacao.NomeUsuario,
                "");

            // Returns whatever the inherited processing loop builds.
            return RealizarProcessamentoTransacao();
        }
    }
}
