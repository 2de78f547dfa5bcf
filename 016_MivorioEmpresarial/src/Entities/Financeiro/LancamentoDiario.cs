using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Financeiro
{
    /// <summary>A daily entry of a bank/cash account (TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS).</summary>
    [Table("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS")]
    public class LancamentoDiario
    {
        [Column("CD_LANCAMENTO"), PrimaryKey, Identity]
        public int Codigo { get; set; }
    }
}
