using Mivorio.Empresarial.Dominio.Entidades;
using System;
using System.Data.SqlClient;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>
    /// Instalments of payable titles, read through the given SQL Server connection string.
    /// </summary>
    public class TitulosAPagarParcelas
    {
        private readonly string _conexao;

        public TitulosAPagarParcelas(string conexao)
        {
            _conexao = conexao;
        }

        /// <summary>
        /// The instalment a DDA remittance sent: its CD_ID goes out as the "seu número" of the
        /// segment and comes back in the return file. Null when no instalment has that id.
        /// </summary>
        public FinanceiroTitulosAPagarParcelas BuscarRegistroParcelaTransacaoDDA(string id)
        {
            if (!int.TryParse(id?.Trim(), out var cdId))
                return null;

            using (var conexao = new SqlConnection(_conexao))
            using (var comando = new SqlCommand(
                "SELECT CD_LANCAMENTO, NR_PARCELA, VL_SALDO FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS WHERE CD_ID = @id", conexao))
            {
                comando.Parameters.AddWithValue("@id", cdId);
                conexao.Open();
                using (var leitor = comando.ExecuteReader())
                {
                    if (!leitor.Read())
                        return null;

                    return new FinanceiroTitulosAPagarParcelas
                    {
                        cdLancamento = Convert.ToInt32(leitor["CD_LANCAMENTO"]),
                        nrParcela = Convert.ToInt32(leitor["NR_PARCELA"]),
                        vlSaldo = leitor["VL_SALDO"] == DBNull.Value ? 0m : Convert.ToDecimal(leitor["VL_SALDO"])
                    };
                }
            }
        }
    }
}
