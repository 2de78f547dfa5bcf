/*
 * Exception carrying only a message, for a rejected order validation.
 */
using System;

namespace Mivorio.MercosMobile.Servicos.Pedido.Excecoes
{
    public class ValidacaoPedidoExcecao : Exception
    {
        public ValidacaoPedidoExcecao(string message) : base(message)
        {

        }
    }
}
