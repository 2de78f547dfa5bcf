/*
 * Chooses the parser for a DTef transaction and returns the InformacoesTransacao it builds from
 * the main and extended log strings; each call creates a new parser, so no state is shared between
 * calls.
 */
using Mivorio.TEF.Entidades.Base;
using Mivorio.TEF.Integradores.IntegracaoDTef.Logs;
using System;

namespace Mivorio.TEF.Integradores.IntegracaoDTef
{
    internal sealed class LogTransacoesDTef
    {

        public InformacoesTransacao ObterInformacoesTransacao(DadosTransacao dadosTransacao, string logTransacao, string logTransacaoEstendida, bool cancelamento = false)
        {
            // The cancellation flag is checked first, so it overrides every payment-type flag.
            if (cancelamento)
                return new LogCancelamentoDTef().ObterInformacoesTransacao(dadosTransacao, logTransacao, logTransacaoEstendida);

            // Credit is tested before Pix, so a transaction flagged as both uses the credit
            // layout.
            if (dadosTransacao.TransacaoCredito)
                return new LogCreditoDTef().ObterInformacoesTransacao(dadosTransacao, logTransacao, logTransacaoEstendida);

            else if (dadosTransacao.PagamentoAVista && !dadosTransacao.TransacaoCredito && !dadosTransacao.TransacaoPix)
                return new LogDebitoDTef().ObterInformacoesTransacao(dadosTransacao, logTransacao, logTransacaoEstendida);

            else if (dadosTransacao.TransacaoPix)
                return new LogQrCodeDTef().ObterInformacoesTransacao(dadosTransacao, logTransacao, logTransacaoEstendida);

            throw new NotImplementedException("Log de retorno Linx não implementado!");

        }
    }
}
