/*
 * Maps an entry of TBL_CONTABIL_PLANO_CONTAS for LinqToDB, keyed by CD_PLANO_CONTA and tied to a
 * company by CD_EMPRESA, with the account code, classification text, description, type code and a
 * CPF/CNPJ string.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Chart of accounts (TBL_CONTABIL_PLANO_CONTAS).</summary>
    [Table("TBL_CONTABIL_PLANO_CONTAS")]
    public partial class PlanoConta
    {
        [Column("CD_PLANO_CONTA"), PrimaryKey]
        public int Codigo { get; set; }

        /// <summary>
        /// NR_ATRIBUTO and CD_CONTA_VINCULADA are int? and can be NULL; the other numeric columns
        /// are plain int.
        /// </summary>
        [Column("NR_ATRIBUTO")]
        public int? Atributo { get; set; }

        [Column("CD_CONTA")]
        public int CodigoConta { get; set; }

        [Column("CD_CONTA_VINCULADA")]
        public int? CodigoContaVinculada { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("NR_CPFCNPJ")]
        public string CpfCnpj { get; set; }

        [Column("DS_CLASSIFICACAO")]
        public string DescricaoClassificacao { get; set; }

        [Column("DS_CONTA")]
        public string DescricaoConta { get; set; }

        [Column("CD_TIPO")]
        public int Tipo { get; set; }
    }
}
