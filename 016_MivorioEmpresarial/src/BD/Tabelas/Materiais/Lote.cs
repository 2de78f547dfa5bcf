using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Materiais
{
    /// <summary>A lot (TBL_LOTES) with the seed data a coupon item's note prints: species, sieve, certificate and harvest.</summary>
    [Table("TBL_LOTES")]
    public class Lote
    {
        [Column("CD_LOTE"), PrimaryKey]
        public int CodigoLote { get; set; }

        [Column("DS_LOTE")]
        public string Descricao { get; set; }

        [Column("DS_ESPECIE")]
        public string Especie { get; set; }

        [Column("DS_PENEIRA")]
        public string Peneira { get; set; }

        [Column("DS_CERTIFICADO")]
        public string Certificado { get; set; }

        [Column("CD_SAFRA")]
        public int? CodigoSafra { get; set; }
    }
}
