/*
 * Declares the table and key for the system defaults. The ConfiguracoesPadraoSistema parts in the
 * document add their columns to this same class.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Default settings of the system (TBL_CONFIGURACOES_PADRAO_SISTEMA).</summary>
    [Table("TBL_CONFIGURACOES_PADRAO_SISTEMA")]
    public partial class ConfiguracoesPadraoSistema
    {
        [Column("CD_CONFIGURACAO"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("X_UTILIZA_SCHEMAS_REFORMA_TRIBUTARIA")]
        public bool UtilizaSchemasReformaTributaria { get; set; }
    }
}
