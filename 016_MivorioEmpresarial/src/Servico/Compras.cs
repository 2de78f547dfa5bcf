using System.Data.SqlClient;
using System.Linq;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>Purchase requests (TBL_COMPRAS_SOLICITACAO), read through the given SQL Server connection string.</summary>
    public class Compras
    {
        private readonly string _conexao;

        public Compras(string conexao)
        {
            _conexao = conexao;
        }

        /// <summary>The purchase request with the code as the caller's type (its properties take the columns, see LeitorRegistros); null when none.</summary>
        public T Buscar<T>(int codigoSolicitacao) where T : class, new()
        {
            return LeitorRegistros.Ler<T>(_conexao, "SELECT * FROM DBO.TBL_COMPRAS_SOLICITACAO WHERE CD_SOLICITACAO = @solicitacao",
                new SqlParameter("@solicitacao", codigoSolicitacao)).FirstOrDefault();
        }
    }
}
