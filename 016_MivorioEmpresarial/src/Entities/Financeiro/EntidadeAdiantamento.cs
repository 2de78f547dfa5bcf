using System;

namespace Mivorio.Empresarial.Entities.Financeiro
{
    /// <summary>
    /// A settlement made against an entity's advance after the advance was posted: the transfer screen
    /// lists them to refuse changing or deleting the advance.
    /// </summary>
    public class EntidadeAdiantamento
    {
        public int CodigoLancamentoBaixa { get; set; }
        public DateTime DataLiquidacao { get; set; }
    }
}
