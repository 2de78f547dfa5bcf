using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities
{
    /// <summary>A purchase quotation (TBL_COMPRAS_COTACAO) with the supplier it was made with.</summary>
    [Table("TBL_COMPRAS_COTACAO")]
    public class Cotacao
    {
        [Column("CD_COTACAO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_FORNECEDOR")]
        public int CodigoFornecedor { get; set; }
    }
}
