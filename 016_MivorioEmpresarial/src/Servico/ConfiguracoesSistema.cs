using System;
using System.Data.SqlClient;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>The system's default settings (TBL_CONFIGURACOES_PADRAO_SISTEMA), read through the given SQL Server connection string.</summary>
    public class ConfiguracoesSistema
    {
        private readonly string _conexao;

        public ConfiguracoesSistema(string conexao)
        {
            _conexao = conexao;
        }

        /// <summary>Whether a new branch is given to the users' allowed branches (X_PERMISSAO_USUARIO_FILIAL).</summary>
        public bool BuscarPermissaoUsuarioFilial()
        {
            using (var conexao = new SqlConnection(_conexao))
            using (var comando = new SqlCommand("SELECT TOP 1 X_PERMISSAO_USUARIO_FILIAL FROM DBO.TBL_CONFIGURACOES_PADRAO_SISTEMA", conexao))
            {
                conexao.Open();
                var valor = comando.ExecuteScalar();
                return valor != null && valor != DBNull.Value && Convert.ToBoolean(valor);
            }
        }
    }
}
