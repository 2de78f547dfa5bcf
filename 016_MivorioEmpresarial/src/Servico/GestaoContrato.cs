using System;
using System.Data.SqlClient;
using Mivorio.Empresarial.Dominio.Entidades;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>
    /// The management contracts (TBL_CONTRATOS_GESTAO) as the note generation reads them, through the given SQL Server
    /// connection string.
    /// </summary>
    public class GestaoContrato
    {
        private readonly string _conexao;

        public GestaoContrato(string conexao)
        {
            _conexao = conexao;
        }

        /// <summary>The contract's code and city (CD_CIDADE, null when it has none), or null when there is no such contract.</summary>
        public ContratoGestao BuscarContrato(int cdContrato)
        {
            using (var conexao = new SqlConnection(_conexao))
            using (var comando = new SqlCommand("SELECT CD_CONTRATO, CD_CIDADE FROM DBO.TBL_CONTRATOS_GESTAO WHERE CD_CONTRATO = @contrato", conexao))
            {
                comando.Parameters.AddWithValue("@contrato", cdContrato);
                conexao.Open();
                using (var leitor = comando.ExecuteReader())
                {
                    if (!leitor.Read()) return null;
                    return new ContratoGestao
                    {
                        cdContrato = Convert.ToInt32(leitor["CD_CONTRATO"]),
                        cdCidade = leitor["CD_CIDADE"] == DBNull.Value ? (int?)null : Convert.ToInt32(leitor["CD_CIDADE"])
                    };
                }
            }
        }

        /// <summary>Sets the contract's city as the service municipality (CD_MUNICIPIO_SERVICO) of the billing note generated for it.</summary>
        public void AtribuirMunicipioServico(int cdCidade, int codigoLancamento)
        {
            using (var conexao = new SqlConnection(_conexao))
            using (var comando = new SqlCommand("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_MUNICIPIO_SERVICO = @cidade WHERE CD_LANCAMENTO = @lancamento", conexao))
            {
                comando.Parameters.AddWithValue("@cidade", cdCidade);
                comando.Parameters.AddWithValue("@lancamento", codigoLancamento);
                conexao.Open();
                comando.ExecuteNonQuery();
            }
        }
    }
}
