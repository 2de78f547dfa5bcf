using System.Data.SqlClient;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>
    /// The tax values of a document line from the rates saved on it, read and written through the given SQL Server
    /// connection string.
    /// </summary>
    public class Impostos
    {
        private readonly string _conexao;

        public Impostos(string conexao)
        {
            _conexao = conexao;
        }

        /// <summary>
        /// Fills the values of a purchase order item (TBL_COMPRAS_ORDEM_COMPRA_ITENS, the order, item and material of the
        /// line) from its saved total and rates, rounded to cents: the ICMS base is the total less the reduction
        /// (PR_REDUCAO), ICMS that base at AL_ICMS; IPI, FUNRURAL, PIS and COFINS the total at AL_IPI, AL_FUNRURAL, PR_PIS
        /// and PR_COFINS. The ICMS-ST value stays as the screen saved it.
        /// </summary>
        public void ProcessarValoresImpostosOrdemCompra(int codigoOrdemCompra, int codigoItem, int codigoMaterial)
        {
            const string sql =
                "UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS SET " +
                "VL_BASE_ICMS = ROUND(ISNULL(VL_TOTAL, 0) * (1 - ISNULL(PR_REDUCAO, 0) / 100), 2), " +
                "VL_ICMS = ROUND(ISNULL(VL_TOTAL, 0) * (1 - ISNULL(PR_REDUCAO, 0) / 100) * ISNULL(AL_ICMS, 0) / 100, 2), " +
                "VL_IPI = ROUND(ISNULL(VL_TOTAL, 0) * ISNULL(AL_IPI, 0) / 100, 2), " +
                "VL_FUNRURAL = ROUND(ISNULL(VL_TOTAL, 0) * ISNULL(AL_FUNRURAL, 0) / 100, 2), " +
                "VL_PIS = ROUND(ISNULL(VL_TOTAL, 0) * ISNULL(PR_PIS, 0) / 100, 2), " +
                "VL_COFINS = ROUND(ISNULL(VL_TOTAL, 0) * ISNULL(PR_COFINS, 0) / 100, 2) " +
                "WHERE CD_ORDEM_COMPRA = @ordem AND CD_ITEM = @item AND CD_MATERIAL = @material";

            using (var conexao = new SqlConnection(_conexao))
            using (var comando = new SqlCommand(sql, conexao))
            {
                comando.Parameters.AddWithValue("@ordem", codigoOrdemCompra);
                comando.Parameters.AddWithValue("@item", codigoItem);
                comando.Parameters.AddWithValue("@material", codigoMaterial);
                conexao.Open();
                comando.ExecuteNonQuery();
            }
        }
    }
}
