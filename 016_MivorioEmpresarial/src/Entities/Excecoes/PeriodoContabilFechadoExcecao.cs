using System;

namespace Mivorio.Empresarial.Entities.Excecoes
{
    /// <summary>The date falls in a closed accounting/fiscal period of the company and branch (the copy screens show the message and stop).</summary>
    public class PeriodoContabilFechadoExcecao : Exception
    {
        public PeriodoContabilFechadoExcecao(string mensagem) : base(mensagem)
        {
        }
    }
}
