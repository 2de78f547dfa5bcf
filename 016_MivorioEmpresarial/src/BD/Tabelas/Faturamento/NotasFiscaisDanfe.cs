using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Faturamento
{
    /// <summary>DANFE of an invoice waiting to be sent to the sales-force service (TBL_NOTAS_FATURAMENTO_DANFE).</summary>
    [Table("TBL_NOTAS_FATURAMENTO_DANFE")]
    public class NotasFiscaisDanfe
    {
        [Column("CD_LANCAMENTO"), PrimaryKey]
        public int CodigoLancamento { get; set; }

        [Column("BL_DANFE_PDF")]
        public byte[] ArquivoPdfDanfe { get; set; }
    }
}
