using System;

namespace Mivorio.Empresarial.Entities.Excecoes
{
    /// <summary>A payment term refused for the document (the screens show the message and clear the term).</summary>
    public class ValidarFormaPagamentoExcecao : Exception
    {
        public ValidarFormaPagamentoExcecao(string mensagem) : base(mensagem)
        {
        }
    }
}
