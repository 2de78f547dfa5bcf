using System;

namespace Mivorio.Empresarial.Entities.Excecoes
{
    /// <summary>A sales note refused because one of its products has no nature of operation (CME) to be invoiced with; the screen shows its message.</summary>
    public class ProdutoSemNaturezaExcecao : Exception
    {
        public ProdutoSemNaturezaExcecao(string mensagem) : base(mensagem)
        {
        }
    }
}
