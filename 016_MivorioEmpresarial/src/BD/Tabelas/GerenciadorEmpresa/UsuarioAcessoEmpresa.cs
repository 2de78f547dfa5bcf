/*
 * Maps one row per pair of user and company, keyed on both codes, with the company name kept
 * alongside.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.GerenciadorEmpresa
{
    /// <summary>A company a user is restricted to (TBL_USUARIOS_ACESSOS_EMPRESAS).</summary>
    [Table("TBL_USUARIOS_ACESSOS_EMPRESAS")]
    public class UsuarioAcessoEmpresa
    {
        /// <summary>
        /// The key is user first, then company, so one user may hold many company rows.
        /// </summary>
        [Column("CD_USUARIO"), PrimaryKey(0)]
        public int CodigoUsuario { get; set; }

        [Column("CD_EMPRESA"), PrimaryKey(1)]
        public int CodigoEmpresa { get; set; }

        [Column("DS_EMPRESA")]
        public string DescricaoEmpresa { get; set; }
    }
}
