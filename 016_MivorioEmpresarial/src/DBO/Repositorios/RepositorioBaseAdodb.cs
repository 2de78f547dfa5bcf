using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using Dapper;
using Mivorio.Empresarial.DBO;

namespace Mivorio.Empresaria.DBO.Repositorios
{
    /// <summary>
    /// The SQL repository on a connection the screen already holds (ConexaoBd.CnBanco, an ADODB connection),
    /// for the repositories that must see what that connection sees. Rows are mapped to T by column name,
    /// as RepositorioBase does.
    /// </summary>
    public class RepositorioBaseAdodb : IRepositorioBase
    {
        private readonly ADODB.Connection _conexao;

        public RepositorioBaseAdodb(ADODB.Connection conexao)
        {
            _conexao = conexao;
        }

        /// <summary>The rows of the query, read from the connection's recordset.</summary>
        private DataTable Consultar(string query)
        {
            object afetados = null;
            var recordset = _conexao.Execute(query, ref afetados);
            var tabela = new DataTable();
            if (recordset.State == (int)ADODB.ObjectStateEnum.adStateClosed)
                return tabela;

            try
            {
                var nomes = Enumerable.Range(0, recordset.Fields.Count).Select(i => recordset.Fields[i].Name).ToArray();
                var linhas = new List<object[]>();
                while (!recordset.EOF)
                {
                    linhas.Add(Enumerable.Range(0, nomes.Length).Select(i => recordset.Fields[i].Value ?? DBNull.Value).ToArray());
                    recordset.MoveNext();
                }

                for (var i = 0; i < nomes.Length; i++)
                {
                    var valor = linhas.Select(l => l[i]).FirstOrDefault(v => !(v is DBNull));
                    tabela.Columns.Add(nomes[i], valor?.GetType() ?? typeof(object));
                }
                linhas.ForEach(l => tabela.Rows.Add(l));
                return tabela;
            }
            finally
            {
                recordset.Close();
            }
        }

        public dynamic BuscarPorQuery(string query)
        {
            return BuscarTodosPorQuery(query).FirstOrDefault();
        }

        public T BuscarPorQuery<T>(string query)
        {
            return BuscarTodosPorQuery<T>(query).FirstOrDefault();
        }

        public IEnumerable<dynamic> BuscarTodosPorQuery(string query)
        {
            using (var leitor = Consultar(query).CreateDataReader())
                return leitor.Parse().ToList();
        }

        public IEnumerable<T> BuscarTodosPorQuery<T>(string query)
        {
            using (var leitor = Consultar(query).CreateDataReader())
                return leitor.Parse<T>().ToList();
        }

        public T BuscarPorQueryGerador<T>(string condicao)
        {
            return BuscarPorQuery<T>(RepositorioBase.GerarSelect<T>(condicao));
        }

        public IEnumerable<T> BuscarTodosPorQueryGerador<T>(string condicao)
        {
            return BuscarTodosPorQuery<T>(RepositorioBase.GerarSelect<T>(condicao));
        }

        public IEnumerable<dynamic> Query(string query)
        {
            return BuscarTodosPorQuery(query);
        }

        public int ExecutarComando(string comando)
        {
            object afetados = null;
            _conexao.Execute(comando, ref afetados);
            return Convert.ToInt32(afetados ?? 0);
        }

        /// <summary>The connection is the screen's, which closes it itself.</summary>
        public void Dispose()
        {
        }

        /// <summary>Runs the INSERT on SQL Server (the program's ADODB connection) and returns its identity.</summary>
        public int Inserir(string comando)
        {
            return BuscarPorQuery<int>(comando.TrimEnd().TrimEnd(';') + ";\nSELECT CAST(SCOPE_IDENTITY() AS INT)");
        }
    }
}
