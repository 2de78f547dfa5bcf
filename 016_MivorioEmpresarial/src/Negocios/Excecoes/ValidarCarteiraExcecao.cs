using System;

namespace Mivorio.Empresarial.Entities.Excecoes
{
    /// <summary>A wallet refused for the document's payment term (the branch links wallets to terms); the screen shows its message.</summary>
    public class ValidarCarteiraExcecao : Exception
    {
        public ValidarCarteiraExcecao(string mensagem) : base(mensagem)
        {
        }
    }
}
