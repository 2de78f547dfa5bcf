using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>
    /// A line of a tax grid (TBL_GRADE_TRIBUTARIA_ITENS): for a grid (the product's CD_GRADE_TRIBUTARIA), a
    /// branch, a destination state and a customer classification, the outgoing nature (CME) the item takes.
    /// </summary>
    [Table("TBL_GRADE_TRIBUTARIA_ITENS")]
    public class GradeTributariaItem
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_GRADE")]
        public int CodigoGrade { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("CD_ESTADO")]
        public int? CodigoEstado { get; set; }

        [Column("CD_CLASSIFICACAO")]
        public int? CodigoClassificacao { get; set; }

        [Column("CD_CME_SAIDA")]
        public int? CodigoNaturezaSaida { get; set; }

        /// <summary>The ICMS rate of the row (AL_ICMS).</summary>
        [Column("AL_ICMS")]
        public decimal? AliquotaIcms { get; set; }
    }

    /// <summary>A tax grid (TBL_GRADE_TRIBUTARIA): the set of lines (GradeTributariaItem) a product or customer takes its natures from.</summary>
    [Table("TBL_GRADE_TRIBUTARIA")]
    public class GradeTributaria
    {
        [Column("CD_GRADE"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("DS_GRADE")]
        public string DescricaoGrade { get; set; }
    }
}
