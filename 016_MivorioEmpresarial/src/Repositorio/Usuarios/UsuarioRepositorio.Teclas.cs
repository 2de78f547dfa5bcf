/*
 * Reads a user's shortcut keys into TeclasUsuario. Each TBL_TECLAS_USUARIO column is aliased to
 * its member name so the query maps by name.
 */
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Usuarios;

namespace Mivorio.Empresarial.Repositorio.Usuarios
{
    public partial class UsuarioRepositorio
    {
        /// <summary>The user's shortcut keys (TBL_TECLAS_USUARIO, as the users screen writes them); null when the user set none.</summary>
        public TeclasUsuario ObterTeclasConfiguracao(int codigoUsuario)
        {
            // ORDER BY CD_ID DESC with FirstOrDefault takes the row with the highest CD_ID when a
            // user has several. The context is created per call and disposed on return.
            using (var contexto = new BancoContexto())
                return contexto.Query<TeclasUsuario>(
                    "SELECT CD_USUARIO AS CodigoUsuario, CD_NOVO AS TeclaNovo, CD_EDITAR AS TeclaEditar, CD_EXCLUIR AS TeclaExcluir, CD_PESQUISAR AS TeclaPesquisar, " +
                    "CD_IMPRIMIR AS TeclaImprimir, CD_SALVAR AS TeclaSalvar, CD_CANCELAR AS TeclaCancelar, CD_AJUDA AS TeclaAjuda, CD_INFOTAB AS TeclaInfoTab, " +
                    "CD_SAIR AS TeclaSair, CD_CAMPO_PESQ AS TeclaCampoPesquisar FROM TBL_TECLAS_USUARIO WHERE CD_USUARIO = @usuario ORDER BY CD_ID DESC",
                    new DataParameter("usuario", codigoUsuario)).FirstOrDefault();
        }
    }
}
