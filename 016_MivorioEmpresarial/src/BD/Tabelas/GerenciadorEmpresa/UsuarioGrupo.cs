/*
 * Maps a user group by its code and description.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.GerenciadorEmpresa
{
    /// <summary>Group of users (TBL_USUARIOS_GRUPO).</summary>
    [Table("TBL_USUARIOS_GRUPO")]
    public class UsuarioGrupo
    {
        /// <summary>
        /// Usuario.CodigoGrupo reads the CD_GRUPO column that keys this table.
        /// </summary>
        [Column("CD_GRUPO"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("DS_GRUPO")]
        public string DescricaoGrupo { get; set; }
    }
}
