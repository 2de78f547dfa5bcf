using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;

namespace Mivorio.Empresarial.Repositorio
{
    /// <summary>Runs a stored procedure on the given SQL Server connection string and hands back every result set it gives.</summary>
    public class RepositorioGenerico
    {
        public string ConnectionString { get; set; }

        /// <summary>
        /// The procedure's result sets (one table each, in order). The values go to the procedure's parameters by position,
        /// as the server lists them (the return value left out); a null value is sent as NULL.
        /// </summary>
        public DataSet ExecuteDataSet(string procedimento, List<object> valores)
        {
            var resultado = new DataSet();
            using (var conexao = new SqlConnection(ConnectionString))
            using (var comando = new SqlCommand(procedimento, conexao) { CommandType = CommandType.StoredProcedure })
            {
                conexao.Open();
                SqlCommandBuilder.DeriveParameters(comando);
                var parametros = comando.Parameters.Cast<SqlParameter>().Where(p => p.Direction != ParameterDirection.ReturnValue).ToList();
                for (var i = 0; i < parametros.Count; i++)
                    parametros[i].Value = valores != null && i < valores.Count && valores[i] != null ? valores[i] : System.DBNull.Value;
                using (var adaptador = new SqlDataAdapter(comando))
                    adaptador.Fill(resultado);
            }
            return resultado;
        }
    }
}
