/*
 * Reads one payable title by its launch code through a parameterised query, opening and disposing
 * a new connection on each call, and maps the row's code and document number into a
 * FinanceiroTitulosAPagar.
 */
using Mivorio.Empresarial.Dominio.Entidades;
using System;
using System.Data.SqlClient;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>
    /// Payable titles, read through the given SQL Server connection string.
    /// </summary>
    public class TitulosAPagar
    {
        private readonly string _conexao;

        public TitulosAPagar(string conexao)
        {
            _conexao = conexao;
        }

        /// <summary>
        /// The title with the given CD_LANCAMENTO, or null when there is none.
        /// </summary>
        public FinanceiroTitulosAPagar BuscarRegistroTituloAPagar(int lancamento)
        {
            using (var conexao = new SqlConnection(_conexao))
            using (var comando = new SqlCommand(
                "SELECT CD_LANCAMENTO, NR_DOCUMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR WHERE CD_LANCAMENTO = @lancamento", conexao))
            {
                comando.Parameters.AddWithValue("@lancamento", lancamento);
                conexao.Open();
                using (var leitor = comando.ExecuteReader())
                {
                    // No row means no title has that code; only the first row is read, so any
                    // further rows are ignored.
                    if (!leitor.Read())
                        return null;

                    // A database null in NR_DOCUMENTO becomes an empty string through
                    // Convert.ToString.
                    return new FinanceiroTitulosAPagar
                    {
                        cdLancamento = Convert.ToInt32(leitor["CD_LANCAMENTO"]),
                        nrDocumento = Convert.ToString(leitor["NR_DOCUMENTO"])
                    };
                }
            }
        }
    }
}
