/*
 * Maps one row of TBL_NOTAS_EMITIDAS_ITENS_RETIDOS through LinqToDB attributes, each property
 * reading and writing the column its Column attribute names: the withheld ISS rate, calculation
 * base and amount for item CD_ITEM of launch CD_LANCAMENTO.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Withheld taxes of an other note item (TBL_NOTAS_EMITIDAS_ITENS_RETIDOS).</summary>
    [Table("TBL_NOTAS_EMITIDAS_ITENS_RETIDOS")]
    public partial class OutrasNotasItensRetidos
    {
        [Column("NR_ALIQUOTA_ISS")]
        public decimal AliquotaIss { get; set; }

        [Column("CD_ITEM")]
        public int CodigoItem { get; set; }

        [Column("CD_LANCAMENTO")]
        public int CodigoNota { get; set; }

        [Column("VL_BASE_CALCULO_ISS")]
        public decimal ValorBaseCalculoIss { get; set; }

        [Column("VL_ISS")]
        public decimal ValorIss { get; set; }
    }
}
