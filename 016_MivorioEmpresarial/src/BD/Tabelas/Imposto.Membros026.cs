using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>The company's PIS/COFINS/CSLL withholding rule (the cumulative rule when set), as the NFS-e screen reads it.</summary>
    public partial class Imposto
    {
        [Column("X_REGRA_PIS_COFINS_CSLL_CUMULATIVA")]
        public bool RegraPisCofinsCsllCumulativa { get; set; }
    }
}
