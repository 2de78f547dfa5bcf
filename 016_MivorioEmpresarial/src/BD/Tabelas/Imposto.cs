/*
 * Maps one row of tax rates per company, with FUNRURAL, SENAR and the PIS and COFINS withholding
 * percentages.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Tax rates of a company (TBL_IMPOSTOS).</summary>
    [Table("TBL_IMPOSTOS")]
    public partial class Imposto
    {
        /// <summary>
        /// The key column is CD_EMPRESA, so Codigo holds the company code and not a separate tax
        /// code.
        /// </summary>
        [Column("CD_EMPRESA"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("NR_ALIQUOTA_FUNRURAL")]
        public decimal AliquotaFunrural { get; set; }

        /// <summary>
        /// A second FUNRURAL rate kept in its own column, beside the one above.
        /// </summary>
        [Column("NR_ALIQUOTA_FUNRURAL_PJ")]
        public decimal AliquotaFunruralPj { get; set; }

        [Column("NR_ALIQUOTA_SENAR")]
        public decimal AliquotaSenar { get; set; }

        [Column("NR_PERCENTUAL_COFINS_RETENCAO")]
        public decimal PercentualCofinsRetencao { get; set; }

        [Column("NR_PERCENTUAL_PIS_RETENCAO")]
        public decimal PercentualPisRetencao { get; set; }
    }
}
