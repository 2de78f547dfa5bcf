/*
 * Maps a branch's CT-e settings row, keyed by CD_CONFIGURACAO, with the branch and service codes
 * it stores.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>CT-e settings of a branch (TBL_CTE_CONFIGURACOES).</summary>
    [Table("TBL_CTE_CONFIGURACOES")]
    public partial class ConfiguracaoCte
    {
        [Column("CD_CONFIGURACAO"), PrimaryKey]
        public int Codigo { get; set; }

        /// <summary>
        /// The branch is a plain column, not part of the key.
        /// </summary>
        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("CD_SERVICO")]
        public int CodigoServico { get; set; }
    }
}
