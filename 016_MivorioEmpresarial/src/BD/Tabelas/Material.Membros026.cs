using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>The product's tax and margin columns 026's entry and nature screens read (its own SQL on TBL_MATERIAIS).</summary>
    public partial class Material
    {
        [Column("AL_ICMS_DENTRO_UF")]
        public decimal AliquotaIcmsDentroUf { get; set; }

        [Column("CD_GRADE_TRIBUTARIA")]
        public int? CodigoGradeTributaria { get; set; }

        [Column("NR_PERCENTUAL_RED_ICMS")]
        public decimal? PercentualReducaoIcms { get; set; }

        [Column("NR_LUCRO_ESTIMADO")]
        public decimal? LucroEstimado { get; set; }

        [Column("NR_LUCRO_MINIMO_ESTIMADO")]
        public decimal? LucroMinimoEstimado { get; set; }
    }
}
