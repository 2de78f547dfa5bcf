using System.Data.SqlClient;
using System.Linq;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>Companies (TBL_EMPRESAS) and their branches (TBL_EMPRESAS_FILIAIS), read through the given SQL Server connection string.</summary>
    public class Empresa
    {
        private readonly string _conexao;

        public Empresa(string conexao)
        {
            _conexao = conexao;
        }

        /// <summary>The company with the code as the caller's type (its properties take the columns, see LeitorRegistros); null when none.</summary>
        public T Buscar<T>(int codigoEmpresa) where T : class, new()
        {
            return LeitorRegistros.Ler<T>(_conexao, "SELECT * FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = @empresa",
                new SqlParameter("@empresa", codigoEmpresa)).FirstOrDefault();
        }

        /// <summary>The company's branch as the caller's type; null when none.</summary>
        public T BuscarEmpresaFilial<T>(int codigoEmpresa, int codigoFilial) where T : class, new()
        {
            return LeitorRegistros.Ler<T>(_conexao, "SELECT * FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                new SqlParameter("@empresa", codigoEmpresa), new SqlParameter("@filial", codigoFilial)).FirstOrDefault();
        }
    }
}
