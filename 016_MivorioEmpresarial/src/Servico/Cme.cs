using System;
using System.Data.SqlClient;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>Natures of operation (TBL_CME), read through the given SQL Server connection string.</summary>
    public class Cme
    {
        private readonly string _conexao;

        public Cme(string conexao)
        {
            _conexao = conexao;
        }

        /// <summary>The description (DS_CME) of the nature with the given CD_CME, or "" when there is none.</summary>
        public string BuscarDescricaoCME(long codigoCme)
        {
            using (var conexao = new SqlConnection(_conexao))
            using (var comando = new SqlCommand("SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = @cme", conexao))
            {
                comando.Parameters.AddWithValue("@cme", codigoCme);
                conexao.Open();
                var descricao = comando.ExecuteScalar();
                return descricao == null || descricao == DBNull.Value ? "" : Convert.ToString(descricao);
            }
        }
    }
}
