/*
 * Declares the table of the partial Usuario with its key, login, name, group and the visibility
 * flag that the other partial files build on.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.GerenciadorEmpresa
{
    /// <summary>System user (TBL_USUARIOS).</summary>
    [Table("TBL_USUARIOS")]
    public partial class Usuario
    {
        /// <summary>
        /// Identity, so the database generates the code on insert and LinqToDB leaves it out of
        /// inserts.
        /// </summary>
        [Column("CD_CODUSUARIO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("DS_LOGIN")]
        public string Login { get; set; }

        [Column("DS_USUARIO")]
        public string NomeUsuario { get; set; }

        [Column("CD_GRUPO")]
        public int? CodigoGrupo { get; set; }

        /// <summary>
        /// Read again through VisualizarLancamentosOutrosFuncionarios in Usuario.Membros026.cs, so
        /// renaming it breaks that alias.
        /// </summary>
        [Column("X_PERMITE_VISUALIZAR_LANCAMENTOS_OUTROS_USUARIOS")]
        public bool VisualizarLancamentosFinanceirosOutrosUsuarios { get; set; }
    }
}
