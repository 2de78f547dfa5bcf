using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Cereais
{
    /// <summary>
    /// A crop season that grain lots belong to (CD_SAFRA and DS_SAFRA, as 026's lot view SEL_LOTES shows them);
    /// the coupon import prints a lot's season from here.
    /// </summary>
    [Table("TBL_CEREAIS_SAFRAS")]
    public class Safra
    {
        [Column("CD_SAFRA"), PrimaryKey]
        public int? CodigoSafra { get; set; }

        [Column("DS_SAFRA")]
        public string Descricao { get; set; }
    }
}
