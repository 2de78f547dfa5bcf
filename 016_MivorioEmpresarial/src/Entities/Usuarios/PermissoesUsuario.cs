/*
 * Maps two LinqToDB read models over the permission views, one row per user and form and one per
 * group and form. Both carry the same five flags behind IPermissoes, so a check can read either
 * kind alike. ParaUsuario bridges them by turning a group's row into a user's row for a given user
 * code.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Usuarios
{
    /// <summary>
    /// A user's rights on a screen, as 026's Get_Permissao_Usuario reads them: the view
    /// SEL_PESQUISA_PERMISSOES_USUARIOS (TBL_USUARIOS_PERMISSOES joined to TBL_FORMULARIOS by form name).
    /// </summary>
    [Table("SEL_PESQUISA_PERMISSOES_USUARIOS")]
    public class PermissoesUsuario : IPermissoes
    {
        [Column("CD_CODUSUARIO")]
        public int CodigoUsuario { get; set; }

        /// <summary>
        /// The form's name, which is the same string that FormularioUsuarioEnum's Description holds
        /// for each screen.
        /// </summary>
        [Column("DS_NOMEFORM")]
        public string NomeFormulario { get; set; }

        [Column("X_ACESSO")]
        public bool Acessar { get; set; }

        [Column("X_VISUALIZAR")]
        public bool Visualizar { get; set; }

        [Column("X_INCLUIR")]
        public bool Incluir { get; set; }

        [Column("X_ALTERAR")]
        public bool Alterar { get; set; }

        [Column("X_EXCLUIR")]
        public bool Excluir { get; set; }
    }

    /// <summary>The same rights given to a user group (SEL_PESQUISA_PERMISSOES_USUARIOS_GRUPO).</summary>
    [Table("SEL_PESQUISA_PERMISSOES_USUARIOS_GRUPO")]
    public class PermissoesGrupoUsuario : IPermissoes
    {
        [Column("CD_GRUPO")]
        public int CodigoGrupo { get; set; }

        [Column("DS_NOMEFORM")]
        public string NomeFormulario { get; set; }

        [Column("X_ACESSO")]
        public bool Acessar { get; set; }

        [Column("X_VISUALIZAR")]
        public bool Visualizar { get; set; }

        [Column("X_INCLUIR")]
        public bool Incluir { get; set; }

        [Column("X_ALTERAR")]
        public bool Alterar { get; set; }

        [Column("X_EXCLUIR")]
        public bool Excluir { get; set; }

        /// <summary>
        /// Returns a new object with the form name and all five flags copied and CodigoGrupo
        /// dropped. For example, a group row for frm_Notas_Faturamento with Acessar true and
        /// Excluir false, given user 7, becomes user 7's row with those same flags.
        /// </summary>
        public PermissoesUsuario ParaUsuario(int codigoUsuario) => new PermissoesUsuario
        {
            CodigoUsuario = codigoUsuario,
            NomeFormulario = NomeFormulario,
            Acessar = Acessar,
            Visualizar = Visualizar,
            Incluir = Incluir,
            Alterar = Alterar,
            Excluir = Excluir
        };
    }
}
