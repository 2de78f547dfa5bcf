/*
 * Maps one row per pair of user and branch, keyed on both codes, with the branch name kept
 * alongside.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.GerenciadorEmpresa
{
    /// <summary>A branch a user is restricted to (TBL_USUARIOS_ACESSOS_FILIAIS).</summary>
    [Table("TBL_USUARIOS_ACESSOS_FILIAIS")]
    public class UsuarioAcessoFiliai
    {
        /// <summary>
        /// The key is user first, then branch, so one user may hold many branch rows.
        /// </summary>
        [Column("CD_USUARIO"), PrimaryKey(0)]
        public int CodigoUsuario { get; set; }

        [Column("CD_FILIAL"), PrimaryKey(1)]
        public int CodigoFilial { get; set; }

        [Column("DS_FILIAL")]
        public string DescricaoFilial { get; set; }
    }
}
