/*
 * Lists, grants and revokes warehouse access for single users and for user groups, all over one
 * context the caller supplies. The two lists run raw SQL that joins each grant to its warehouse's
 * name. The grant and revoke methods hand the row objects straight to the context, so a row must
 * carry the codes of the grant it stands for.
 */
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;

namespace Mivorio.Empresarial.Repositorio.Estoque.Almoxarifado
{
    /// <summary>
    /// The warehouses granted to users (TBL_USUARIOS_ACESSOS_ALMOXARIFADO) and to user groups
    /// (TBL_USUARIOS_GRUPO_ACESSOS_ALMOXARIFADO), with the warehouses' names (TBL_MATERIAIS_ALMOXARIFADO.DS_ALMOXARIFADO),
    /// as the access screens list, grant and revoke them.
    /// </summary>
    public partial class BuscaAlmoxarifadoServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscaAlmoxarifadoServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>The user's granted warehouses with their names, by warehouse code.</summary>
        public List<AcessosAlmoxarifado> BuscarAlmoxarifadosAcessos(int codigoUsuario)
        {
            // The LEFT JOIN keeps a grant whose warehouse row is missing; its
            // DescricaoAlmoxarifado then comes back null. The column aliases fill the properties
            // by name.
            return _contexto.Consultar<AcessosAlmoxarifado>(
                "SELECT U.CD_CODUSUARIO AS CodigoUsuario, U.CD_ALMOXARIFADO AS CodigoAlmoxarifado, A.DS_ALMOXARIFADO AS DescricaoAlmoxarifado " +
                "FROM TBL_USUARIOS_ACESSOS_ALMOXARIFADO U LEFT JOIN TBL_MATERIAIS_ALMOXARIFADO A ON A.CD_ALMOXARIFADO = U.CD_ALMOXARIFADO " +
                "WHERE U.CD_CODUSUARIO = @usuario ORDER BY U.CD_ALMOXARIFADO",
                new DataParameter("usuario", codigoUsuario));
        }

        /// <summary>The group's granted warehouses with their names, by warehouse code.</summary>
        public List<AcessosGrupoAlmoxarifado> BuscarAlmoxarifadosGrupoAcessos(int codigoGrupo)
        {
            // Same shape as the user list, but keyed on the group code and reading the group
            // grants table.
            return _contexto.Consultar<AcessosGrupoAlmoxarifado>(
                "SELECT G.CD_GRUPO AS CodigoGrupo, G.CD_ALMOXARIFADO AS CodigoAlmoxarifado, A.DS_ALMOXARIFADO AS DescricaoAlmoxarifado " +
                "FROM TBL_USUARIOS_GRUPO_ACESSOS_ALMOXARIFADO G LEFT JOIN TBL_MATERIAIS_ALMOXARIFADO A ON A.CD_ALMOXARIFADO = G.CD_ALMOXARIFADO " +
                "WHERE G.CD_GRUPO = @grupo ORDER BY G.CD_ALMOXARIFADO",
                new DataParameter("grupo", codigoGrupo));
        }

        public void InserirAlmoxarifadoAcesso(AcessosAlmoxarifado almoxarifado)
        {
            _contexto.Inserir(almoxarifado);
        }

        /// <summary>
        /// The row passed in must carry the user and warehouse codes of the grant to remove, as the
        /// user list returns them.
        /// </summary>
        public void DeletarAlmoxarifadoAcesso(AcessosAlmoxarifado almoxarifado)
        {
            _contexto.Deletar(almoxarifado);
        }

        /// <summary>
        /// Group grants live in their own table, apart from the per-user grants. Nothing here
        /// merges the two into one user's access.
        /// </summary>
        public void InserirAlmoxarifadoAcessoGrupo(AcessosGrupoAlmoxarifado almoxarifado)
        {
            _contexto.Inserir(almoxarifado);
        }

        public void DeletarAlmoxarifadoAcessoGrupo(AcessosGrupoAlmoxarifado almoxarifado)
        {
            _contexto.Deletar(almoxarifado);
        }
    }
}
