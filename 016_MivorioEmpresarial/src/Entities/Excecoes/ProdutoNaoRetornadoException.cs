using System;

namespace Mivorio.Empresarial.Entities.Excecoes
{
    /// <summary>No product found for the code typed (the item screens keep the focus on the field and show the message).</summary>
    public class ProdutoNaoRetornadoException : Exception
    {
        public ProdutoNaoRetornadoException(string mensagem) : base(mensagem)
        {
        }
    }
}
