using System;
using System.Data;
using Caliburn.Micro;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Design.ViewModels
{
    /// <summary>
    /// The base of the program's view models that read its database by SQL (026 FuncoesViewModel, which
    /// hands these on to the module Funcoes: the server's date, the user's settings and group; 026's
    /// DUIMP import view model): a single value of a field, the rows of a query as a data set or as an
    /// ADODB recordset, on the program's connection entry.
    /// </summary>
    public class AppViewModel : Screen
    {
        /// <summary>The data context each read opens (the program's connection entry).</summary>
        protected virtual BancoContextoBase AbrirContexto()
        {
            return new BancoContexto();
        }

        /// <summary>
        /// The field of the first row of the table that matches the condition (without a table, the
        /// expression alone, as "GETDATE() AS DT_SERVIDOR"); default when there is no row or it is null.
        /// </summary>
        protected T GetRecordsetValue<T>(string fieldName, string tableName = "", string where = "")
        {
            var sql = "SELECT " + fieldName;
            if (!string.IsNullOrWhiteSpace(tableName))
                sql += " FROM " + tableName;
            if (!string.IsNullOrWhiteSpace(where))
                sql += " WHERE " + where;

            object valor;
            using (var contexto = AbrirContexto())
            using (var comando = contexto.OpenDbConnection().CreateCommand())
            {
                comando.CommandText = sql;
                valor = comando.ExecuteScalar();
            }

            if (valor == null || valor is DBNull)
                return default(T);
            var tipo = Nullable.GetUnderlyingType(typeof(T)) ?? typeof(T);
            return (T)(tipo.IsInstanceOfType(valor) ? valor : Convert.ChangeType(valor, tipo));
        }

        /// <summary>
        /// The rows of the query in an ADODB recordset with a client cursor (026's screens read its fields
        /// and add rows through it), on the database of the program's connection entry: read-only, or open
        /// to AddNew/Update.
        /// </summary>
        protected ADODB.Recordset GetRecordset(string sql, bool somenteLeitura = false)
        {
            string conexao;
            using (var contexto = AbrirContexto())
                conexao = contexto.ConnectionString;

            var recordset = new ADODB.Recordset { CursorLocation = ADODB.CursorLocationEnum.adUseClient };
            recordset.Open(sql, "Provider=SQLOLEDB;" + conexao, ADODB.CursorTypeEnum.adOpenStatic,
                somenteLeitura ? ADODB.LockTypeEnum.adLockReadOnly : ADODB.LockTypeEnum.adLockOptimistic);
            return recordset;
        }

        /// <summary>The rows of the query in a data set, under the given table name.</summary>
        protected DataSet GetDataSet(string sql, string tableName = "DATASET")
        {
            var dados = new DataSet();
            var tabela = new DataTable(tableName);
            using (var contexto = AbrirContexto())
            using (var comando = contexto.OpenDbConnection().CreateCommand())
            {
                comando.CommandText = sql;
                using (var leitor = comando.ExecuteReader())
                    tabela.Load(leitor);
            }

            dados.Tables.Add(tabela);
            return dados;
        }
    }
}
