using System;
using System.Linq;
using System.Data.SqlClient;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>
    /// A user's rights (TBL_USUARIOS and its access tables), read through the given SQL Server connection
    /// string, or the program's configured database when none is given.
    /// </summary>
    public class Usuario
    {
        private readonly string _conexao;

        public Usuario()
            : this(ConfiguracaoConexao.ObterStringConexao(ConfiguracaoConexao.ObterConfiguracao()))
        {
        }

        public Usuario(string conexao)
        {
            _conexao = conexao;
        }

        /// <summary>Whether the user is an administrator (X_ADMINISTRADOR).</summary>
        public bool VerificaUsuarioAdmin(int codigoUsuario)
        {
            var administrador = Consultar("SELECT X_ADMINISTRADOR FROM DBO.SEL_USUARIOS_PESQUISA_SIMPLIFICADA WHERE CD_CODUSUARIO = @usuario",
                new SqlParameter("@usuario", codigoUsuario));
            return administrador != null && administrador != DBNull.Value && Convert.ToBoolean(administrador);
        }

        /// <summary>The department of the user's registration (CD_DEPARTAMENTO), or null when it has none.</summary>
        public int? BuscarDepartamentoCadastroUsuario(int codigoUsuario)
        {
            var departamento = Consultar("SELECT CD_DEPARTAMENTO FROM DBO.SEL_USUARIOS WHERE CD_CODUSUARIO = @usuario",
                new SqlParameter("@usuario", codigoUsuario));
            return departamento == null || departamento == DBNull.Value ? (int?)null : Convert.ToInt32(departamento);
        }

        /// <summary>Whether the branch is among the user's allowed branches (TBL_USUARIOS_ACESSOS_FILIAIS).</summary>
        public bool ValidarAcessoFilialUsuario(int codigoUsuario, int codigoFilial)
        {
            return Convert.ToInt32(Consultar("SELECT COUNT(*) FROM DBO.TBL_USUARIOS_ACESSOS_FILIAIS WHERE CD_USUARIO = @usuario AND CD_FILIAL = @filial",
                new SqlParameter("@usuario", codigoUsuario), new SqlParameter("@filial", codigoFilial))) > 0;
        }

        /// <summary>
        /// The department (TBL_DEPARTAMENTOS) when it is among the user's allowed departments
        /// (TBL_USUARIOS_DEPARTAMENTOS_PERMISSOES); null otherwise.
        /// </summary>
        public Dominio.Entidades.Departamento ValidarPermissaoDepartamentoUsuario(int codigoUsuario, int codigoDepartamento)
        {
            return LeitorRegistros.Ler<Dominio.Entidades.Departamento>(_conexao,
                "SELECT D.CD_DEPARTAMENTO AS cdDepartamento, D.DS_DEPARTAMENTO AS dsDepartamento FROM DBO.TBL_DEPARTAMENTOS D " +
                "INNER JOIN DBO.TBL_USUARIOS_DEPARTAMENTOS_PERMISSOES P ON P.CD_DEPARTAMENTO = D.CD_DEPARTAMENTO " +
                "WHERE P.CD_CODUSUARIO = @usuario AND D.CD_DEPARTAMENTO = @departamento",
                new SqlParameter("@usuario", codigoUsuario), new SqlParameter("@departamento", codigoDepartamento)).FirstOrDefault();
        }

        /// <summary>
        /// Gives the branch to the user's allowed branches (TBL_USUARIOS_ACESSOS_FILIAIS), as the access screen seeds
        /// them from TBL_EMPRESAS_FILIAIS; user 0 gives it to every user. Users who already have it are left as they are.
        /// </summary>
        public void GravarUsuariosPermissoesFiliais(int codigoFilial, int codigoEmpresa, int codigoUsuario)
        {
            using (var conexao = new SqlConnection(_conexao))
            using (var comando = new SqlCommand(
                "INSERT INTO DBO.TBL_USUARIOS_ACESSOS_FILIAIS (CD_FILIAL, DS_FILIAL, CD_USUARIO) " +
                "SELECT F.CD_FILIAL, F.DS_FILIAL, U.CD_CODUSUARIO FROM DBO.TBL_EMPRESAS_FILIAIS F CROSS JOIN DBO.TBL_USUARIOS U " +
                "WHERE F.CD_FILIAL = @filial AND F.CD_EMPRESA = @empresa AND (@usuario = 0 OR U.CD_CODUSUARIO = @usuario) " +
                "AND NOT EXISTS (SELECT 1 FROM DBO.TBL_USUARIOS_ACESSOS_FILIAIS A WHERE A.CD_FILIAL = F.CD_FILIAL AND A.CD_USUARIO = U.CD_CODUSUARIO)", conexao))
            {
                comando.Parameters.AddWithValue("@filial", codigoFilial);
                comando.Parameters.AddWithValue("@empresa", codigoEmpresa);
                comando.Parameters.AddWithValue("@usuario", codigoUsuario);
                conexao.Open();
                comando.ExecuteNonQuery();
            }
        }

        /// <summary>
        /// Whether the user may change the registrations of the screen (X_ALTERAR of TBL_USUARIOS_PERMISSOES for the form
        /// CD_FORMULARIO; the customer and supplier screens ask with their form 10); an administrator always may.
        /// </summary>
        public bool BuscarPermissaoAlterarCliente(int codigoFormulario, int codigoUsuario)
        {
            if (VerificaUsuarioAdmin(codigoUsuario))
                return true;
            var alterar = Consultar("SELECT X_ALTERAR FROM DBO.TBL_USUARIOS_PERMISSOES WHERE CD_FORMULARIO = @formulario AND CD_CODUSUARIO = @usuario",
                new SqlParameter("@formulario", codigoFormulario), new SqlParameter("@usuario", codigoUsuario));
            return alterar != null && alterar != DBNull.Value && Convert.ToBoolean(alterar);
        }

        /// <summary>Sets the user's access-control date (TBL_USUARIOS.DT_CONTROLE_ACESSO); null clears it, as the logout does.</summary>
        public void AtualizarDataControleAcesso(int codigoUsuario, DateTime? data)
        {
            using (var conexao = new SqlConnection(_conexao))
            using (var comando = new SqlCommand("UPDATE DBO.TBL_USUARIOS SET DT_CONTROLE_ACESSO = @data WHERE CD_CODUSUARIO = @usuario", conexao))
            {
                comando.Parameters.AddWithValue("@data", (object)data ?? DBNull.Value);
                comando.Parameters.AddWithValue("@usuario", codigoUsuario);
                conexao.Open();
                comando.ExecuteNonQuery();
            }
        }

        /// <summary>
        /// What the user may do on the screen (the form whose DS_NOMEFORM in TBL_FORMULARIOS is the screen's name) in the
        /// company's branch (TBL_USUARIOS_PERMISSOES_FILIAIS); null when the user has no rights recorded for it (the caller
        /// then denies all).
        /// </summary>
        public Dominio.ObjetosDeValor.PermissaoUsuario BuscarPermissaoAcessoUsuario(int codigoUsuario, int codigoEmpresa, int codigoFilial, string nomeFormulario)
        {
            return LeitorRegistros.Ler<Dominio.ObjetosDeValor.PermissaoUsuario>(_conexao,
                "SELECT P.CD_CODUSUARIO AS codigoUsuario, P.X_INCLUIR AS xIncluir, P.X_ALTERAR AS xAlterar, P.X_EXCLUIR AS xExcluir " +
                "FROM DBO.TBL_USUARIOS_PERMISSOES_FILIAIS P INNER JOIN DBO.TBL_FORMULARIOS F ON F.CD_FORMULARIO = P.CD_FORMULARIO " +
                "WHERE P.CD_CODUSUARIO = @usuario AND P.CD_EMPRESA = @empresa AND P.CD_FILIAL = @filial AND F.DS_NOMEFORM = @formulario",
                new SqlParameter("@usuario", codigoUsuario), new SqlParameter("@empresa", codigoEmpresa),
                new SqlParameter("@filial", codigoFilial), new SqlParameter("@formulario", nomeFormulario ?? "")).FirstOrDefault();
        }

        private object Consultar(string sql, params SqlParameter[] parametros)
        {
            using (var conexao = new SqlConnection(_conexao))
            using (var comando = new SqlCommand(sql, conexao))
            {
                comando.Parameters.AddRange(parametros);
                conexao.Open();
                return comando.ExecuteScalar();
            }
        }
    }
}
