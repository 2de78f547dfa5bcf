using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Contabilidade
{
    /// <summary>Operation nature (TBL_CME) and its IBS/CBS classification.</summary>
    [Table("TBL_CME")]
    public class Cme
    {
        [Column("CD_CME"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("DS_CME")]
        public string Descricao { get; set; }

        [Column("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS")]
        public int? CodigoClassificacaoTributariaIbsCbs { get; set; }
    }
}
