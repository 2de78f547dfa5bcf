using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Compras
{
    /// <summary>A purchase order (TBL_COMPRAS_ORDEM_COMPRA): its supplier and issue date, as the NFS-e entry import shows it.</summary>
    [Table("TBL_COMPRAS_ORDEM_COMPRA")]
    public class OrdemCompra
    {
        [Column("CD_ORDEM_COMPRA"), PrimaryKey]
        public int CodigoOrdemCompra { get; set; }

        [Column("CD_ENTIDADE")]
        public int CodigoEntidade { get; set; }

        [Column("DT_EMISSAO")]
        public DateTime? DataEmissao { get; set; }
    }
}
