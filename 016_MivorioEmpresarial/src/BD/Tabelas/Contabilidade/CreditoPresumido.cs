using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Contabilidade
{
    /// <summary>
    /// A presumed IBS/CBS credit of the tax reform (TBL_CREDITO_PRESUMIDO_IBS_CBS) a nature may grant: its code
    /// (cCredPres, written to the NF-e), description and whether it is deducted.
    /// </summary>
    [Table("TBL_CREDITO_PRESUMIDO_IBS_CBS")]
    public class CreditoPresumido
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_CREDITO_PRESUMIDO")]
        public string CodigoCreditoPresumido { get; set; }

        [Column("DS_CREDITO_PRESUMIDO")]
        public string DescricaoCreditoPresumido { get; set; }

        [Column("X_DEDUZ_CREDITO_PRESUMIDO")]
        public bool DeduzCreditoPresumido { get; set; }
    }

    /// <summary>An operation indicator of the IBS/CBS reform (TBL_INDICADOR_OPERACAO) a nature may carry.</summary>
    [Table("TBL_INDICADOR_OPERACAO")]
    public class IndicadorOperacao
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int CodigoId { get; set; }

        [Column("DS_CODIGO_OPERACAO")]
        public string DescricaoCodigoOperacao { get; set; }

        [Column("DS_TIPO_OPERACAO")]
        public string DescricaoTipoOperacao { get; set; }
    }
}
