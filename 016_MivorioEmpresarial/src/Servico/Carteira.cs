using System.Collections.Generic;
using System.Data.SqlClient;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>Finance wallets (TBL_FINANCEIRO_CARTEIRA), read through the program's configured database.</summary>
    public class Carteira
    {
        private readonly string _conexao;

        public Carteira()
        {
            _conexao = ConfiguracaoConexao.ObterStringConexao(ConfiguracaoConexao.ObterConfiguracao());
        }

        /// <summary>
        /// The branches the wallet is restricted to (TBL_FINANCEIRO_CARTEIRA_FILIAIS, named after the wallet's other link
        /// tables), as the screens write lists: codes joined by ";"; "" when it has none.
        /// </summary>
        public string BuscarFiliaisCarteira(int codigoCarteira)
        {
            var filiais = new List<string>();
            using (var conexao = new SqlConnection(_conexao))
            using (var comando = new SqlCommand("SELECT CD_FILIAL FROM DBO.TBL_FINANCEIRO_CARTEIRA_FILIAIS WHERE CD_CARTEIRA = @carteira ORDER BY CD_FILIAL", conexao))
            {
                comando.Parameters.AddWithValue("@carteira", codigoCarteira);
                conexao.Open();
                using (var leitor = comando.ExecuteReader())
                    while (leitor.Read())
                        filiais.Add(leitor.GetValue(0).ToString());
            }
            return string.Join(";", filiais);
        }
    }
}
