/*
 * Carries the input of one TEF operation. In the cancellation flow, the credit and Pix flags pick
 * the SiTef function. The value, launch code, date and user name fill the start call, and the date
 * and host NSU answer SiTef's prompts.
 */
using System;
using Mivorio.Empresarial.Entities.Financeiro.Enumeradores;
using Mivorio.Empresarial.Entities.Faturamento.Enumeradores;

namespace Mivorio.TEF.Entidades.Base
{
    public class DadosTransacao
    {

        /// <summary>
        /// Starts as an empty string. The other string properties start as null until set.
        /// </summary>
        public string Nsu { get; set; } = string.Empty;

        public int CodigoLancamento { get; set; }

        public DateTime Data { get; set; }

        public bool PagamentoAVista { get; set; }

        /// <summary>
        /// When both this and TransacaoPix are true, cancellation treats the operation as credit,
        /// because credit is checked first.
        /// </summary>
        public bool TransacaoCredito { get; set; }

        public bool TransacaoPix { get; set; }

        public string NomeUsuario { get; set; }

        /// <summary>
        /// Cancellation returns this value when SiTef asks for the transaction document.
        /// </summary>
        public string NsuHost { get; set; }

        public int QuantidadeParcelas { get; set; }

        public decimal Valor { get; set; }

        public string NumeroCarteiraDigital { get; set; }

        public bool ExibirQrCodeTela { get; set; }

        public int CodigoEntidadePdv { get; set; }

        public int CodigoPdv { get; set; }

        public int CodigoFormaPagamento { get; set; }

        public int NumeroDocumento { get; set; }

        public TipoPagamento TipoPagamento { get; set; }

        public ETipoPagamentoTefNfe TipoPagamentoNfe { get; set; }

        public TipoFinanciamentoTEF TipoFinanciamentoTef { get; set; }
        
    }
}
