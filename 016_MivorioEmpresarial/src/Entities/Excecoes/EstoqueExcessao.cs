using System;

namespace Mivorio.Empresarial.Entities.Excecoes
{
    /// <summary>A stock check that refuses an item (not enough balance); the item screens show its message and keep the entry open.</summary>
    public class EstoqueExcessao : Exception
    {
        public EstoqueExcessao(string mensagem) : base(mensagem)
        {
        }
    }
}
