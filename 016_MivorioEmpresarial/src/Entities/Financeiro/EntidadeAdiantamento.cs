using System;

namespace Mivorio.Empresarial.Entities.Financeiro
{
    /// <summary>
    /// A movement of an entity's advance (TBL_ENTIDADES_ADIANTAMENTOS): its entry and exit values, whose difference
    /// is the advance balance, and, for a settlement made against the advance, the settling entry and its date
    /// (the transfer screen lists those to refuse changing or deleting the advance).
    /// </summary>
    public class EntidadeAdiantamento
    {
        public int CodigoLancamentoBaixa { get; set; }
        public DateTime DataLiquidacao { get; set; }
        public decimal ValorEntrada { get; set; }
        public decimal ValorSaida { get; set; }
    }
}
