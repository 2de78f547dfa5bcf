using LinqToDB.Mapping;
using System;

namespace Mivorio.Empresarial.Dominio.Entidades
{
    /// <summary>An instalment of an other note (TBL_NOTAS_EMITIDAS_PARCELAS), as the NF-e import copies it to the titles.</summary>
    [Table("TBL_NOTAS_EMITIDAS_PARCELAS")]
    public class NotasEmitidasParcelas
    {
        [Column("CD_NOTA"), PrimaryKey(1)]
        public int cdNota { get; set; }

        [Column("NR_PARCELA"), PrimaryKey(2)]
        public int nrParcela { get; set; }

        [Column("DT_VENCIMENTO")]
        public DateTime dtVencimento { get; set; }

        [Column("VL_PARCELA")]
        public decimal vlParcela { get; set; }
    }
}
