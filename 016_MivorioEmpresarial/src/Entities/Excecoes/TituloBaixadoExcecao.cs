using System;

namespace Mivorio.Empresarial.Entities.Excecoes
{
    /// <summary>A change refused because a title of the document is already written off; the screens show its message.</summary>
    public class TituloBaixadoExcecao : Exception
    {
        public TituloBaixadoExcecao(string mensagem) : base(mensagem)
        {
        }
    }
}
