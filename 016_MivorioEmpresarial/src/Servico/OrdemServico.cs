/*
 * Reads a branch's service-order settings straight from SQL Server through ADO.NET. Each call
 * opens its own connection from the string kept at construction, runs one parameterized query on
 * company and branch, and maps the first row, if there is one, to OrdemServicoConfiguracoes.
 */
using System;
using System.Data.SqlClient;
using Mivorio.Empresarial.Dominio.Entidades;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>Service orders, read through the given SQL Server connection string.</summary>
    public class OrdemServico
    {
        private readonly string _conexao;

        public OrdemServico(string conexao)
        {
            _conexao = conexao;
        }

        /// <summary>The branch's service-order settings (TBL_CONFIGURACOES_ORDEM_SERVICO), or null when it has none.</summary>
        public OrdemServicoConfiguracoes BuscarConfiguracoes(int codigoEmpresa, int codigoFilial)
        {
            using (var conexao = new SqlConnection(_conexao))
            using (var comando = new SqlCommand(
                "SELECT CD_TIPO_DOCUMENTO_ENTRADA, CD_TIPO_DOCUMENTO_DEVOLUCAO FROM DBO.TBL_CONFIGURACOES_ORDEM_SERVICO WHERE CD_EMPRESA = @empresa AND CD_FILIAL = @filial", conexao))
            {
                comando.Parameters.AddWithValue("@empresa", codigoEmpresa);
                comando.Parameters.AddWithValue("@filial", codigoFilial);
                conexao.Open();
                using (var leitor = comando.ExecuteReader())
                {
                    // Only the first row is used, and any further rows for the same company and
                    // branch are ignored. A NULL in either column becomes a null code rather than
                    // zero.
                    if (!leitor.Read())
                        return null;
                    return new OrdemServicoConfiguracoes
                    {
                        cdTipoDocumentoEntrada = leitor.IsDBNull(0) ? (int?)null : Convert.ToInt32(leitor[0]),
                        cdTipoDocumentoDevolucao = leitor.IsDBNull(1) ? (int?)null : Convert.ToInt32(leitor[1])
                    };
                }
            }
        }
    }
}
