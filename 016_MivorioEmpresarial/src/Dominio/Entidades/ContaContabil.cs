using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Dominio.Entidades
{
    /// <summary>
    /// An account of the chart of accounts (TBL_CONTABIL_PLANO_CONTAS) as the screens look up an entity's own account:
    /// by the entity (CD_ENTIDADE) or its CPF/CNPJ, with its attribute (X_ATRIBUTO).
    /// </summary>
    [Table("TBL_CONTABIL_PLANO_CONTAS")]
    public class ContaContabil
    {
        [Column("CD_PLANO_CONTA"), PrimaryKey]
        public int cdPlanoConta { get; set; }

        [Column("CD_CONTA")]
        public int cdConta { get; set; }

        [Column("CD_ENTIDADE")]
        public int? cdEntidade { get; set; }

        [Column("NR_CPFCNPJ")]
        public string nrCpfCnpj { get; set; }

        [Column("X_ATRIBUTO")]
        public int? xAtributo { get; set; }
    }

    /// <summary>The ledger account a supplier's entries post to (TBL_ENTIDADES.CD_CONTA_CONTABIL_FORNECEDOR).</summary>
    [Table("TBL_ENTIDADES")]
    public class ContaContabilEntidade
    {
        [Column("CD_ENTIDADE"), PrimaryKey]
        public int CodigoEntidade { get; set; }

        [Column("CD_CONTA_CONTABIL_FORNECEDOR")]
        public int? CodigoContaContabilFornecedor { get; set; }
    }
}
