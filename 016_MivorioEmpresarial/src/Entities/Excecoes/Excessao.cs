using System;

namespace Mivorio.Empresarial.Entities.Excecoes
{
    /// <summary>A failure of a document's save step, raised with its message and the failure it wraps (shown by Trata_Erros).</summary>
    public class Excessao : Exception
    {
        public Excessao(string mensagem) : base(mensagem)
        {
        }

        public Excessao(string mensagem, Exception interna) : base(string.IsNullOrEmpty(mensagem) ? interna?.Message : mensagem, interna)
        {
        }
    }
}
