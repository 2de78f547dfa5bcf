using System.Data.SqlClient;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Dominio.ObjetosDeValor;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>A branch's settings (TBL_EMPRESAS_FILIAIS), read through the program's configured database.</summary>
    public class EmpresaFilial
    {
        private readonly string _conexao = ConfiguracaoConexao.ObterStringConexao(ConfiguracaoConexao.ObterConfiguracao());

        /// <summary>
        /// The branch's settings, reading only the columns the caller names (a comma-separated list of TBL_EMPRESAS_FILIAIS
        /// columns, as the login reads decimals and licence checks); null when there is no such branch.
        /// </summary>
        public ConfiguracaoFilial Buscar(int codigoEmpresa, int codigoFilial, string colunas)
        {
            return LeitorRegistros.Ler<ConfiguracaoFilial>(_conexao,
                $"SELECT {colunas} FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                new SqlParameter("@empresa", codigoEmpresa), new SqlParameter("@filial", codigoFilial)).FirstOrDefault();
        }
    }
}
