using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Impostos
{
    /// <summary>
    /// The tax settings of a company (TBL_IMPOSTOS) as the sales simulator reads them: its tax regime
    /// (CD_TRIBUTACAO: 1 real profit, 2 presumed profit) and the PIS/COFINS rates of each regime.
    /// </summary>
    [Table("TBL_IMPOSTOS")]
    public class Imposto : Mivorio.Empresarial.BD.Tabelas.Imposto
    {
        [Column("CD_TRIBUTACAO")]
        public int? CodigoTributacao { get; set; }

        [Column("PR_PIS_LUCRO_REAL")]
        public decimal? PercentualPisLucroReal { get; set; }

        [Column("PR_COFINS_LUCRO_REAL")]
        public decimal? PercentualCofinsLucroReal { get; set; }

        [Column("PR_PIS_PRESUMIDO")]
        public decimal? PercentualPisPresumido { get; set; }

        [Column("PR_COFINS_PRESUMIDO")]
        public decimal? PercentualCofinsPresumido { get; set; }
    }
}
