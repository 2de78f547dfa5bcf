using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>A bank account of an entity kept in its credit analysis (TBL_ANALISE_CREDITO_CONTAS); one may be the default.</summary>
    [Table("TBL_ANALISE_CREDITO_CONTAS")]
    public class AnaliseCreditoContas
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_ENTIDADE")]
        public int CodigoEntidade { get; set; }

        [Column("X_CONTA_PADRAO")]
        public bool ContaPadrao { get; set; }
    }
}
