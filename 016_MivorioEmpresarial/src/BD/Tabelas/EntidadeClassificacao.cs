/*
 * Maps a registration classification row for LinqToDB: its key code, a taxpayer flag and a
 * classification number.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Classification of a registration (TBL_ENTIDADES_CLASSIFICACAO).</summary>
    [Table("TBL_ENTIDADES_CLASSIFICACAO")]
    public partial class EntidadeClassificacao
    {
        /// <summary>
        /// LinqToDB uses this key column alone to find the row on updates and deletes.
        /// </summary>
        [Column("CD_CLASSIFICACAO"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("X_CONTRIBUINTE")]
        public bool Contribuinte { get; set; }

        [Column("NR_CLASSIFICACAO")]
        public int NumeroClassificacao { get; set; }
    }
}
