/*
 * Wraps an Npgsql connection so that its commands return readers that report every column name in
 * upper case. Every other connection, command and reader member is passed straight to the wrapped
 * object. CriarContexto builds a BancoContexto whose connection factory hands out a fresh wrapped
 * NpgsqlConnection each time one is needed, reusing the program's data provider and mapping
 * schema. The wrapper owns the inner connection, the command wrapper owns the inner command and
 * the reader wrapper owns the inner reader, and each disposes its inner object with itself.
 */
using System;
using System.Collections;
using System.Data;
using System.Data.Common;
using System.Reflection;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Npgsql;

namespace MivorioEmpresarial.Tests.Regras026
{
    /// <summary>
    /// A connection to the test database whose result columns carry their names in upper case, as SQL Server gives them back
    /// for the program's upper-case SQL (PostgreSQL folds unquoted names and aliases to lower case). Code that reads rows by
    /// column name as dictionary keys (Dapper's dynamic rows) needs it; everything else is handed on to Npgsql as it is.
    /// </summary>
    public sealed class ConexaoNomesMaiusculos : DbConnection
    {
        /// <summary>
        /// The wrapped connection, owned by this instance and disposed with it.
        /// </summary>
        private readonly DbConnection _conexao;

        public ConexaoNomesMaiusculos(DbConnection conexao)
        {
            _conexao = conexao;
        }

        /// <summary>A data context on such a connection (the tests' App.config database).</summary>
        public static BancoContexto CriarContexto()
        {
            // The connection string comes from the same configuration as the program's normal
            // contexts.
            var configuracao = ConfiguracaoConexao.ObterConfiguracao();
            var stringConexao = ConfiguracaoConexao.ObterStringConexao(configuracao);
            LinqToDB.DataProvider.IDataProvider provedor;
            // A default context is opened only to borrow its DataProvider and is disposed at once,
            // so SQL generation matches the ordinary contexts.
            using (var contexto = new BancoContexto())
                provedor = contexto.DataProvider;

            // Under Mono the program gives linq2db its plain async wrapper per connection type (CompatibilidadeMono); this type too.
            if (Type.GetType("Mono.Runtime") != null)
                typeof(BancoContexto).Assembly.GetType("Mivorio.Empresarial.BD.CompatibilidadeMono", true)
                    .GetMethod("Registrar", BindingFlags.Static | BindingFlags.NonPublic)
                    .Invoke(null, new object[] { typeof(ConexaoNomesMaiusculos) });

            // The factory ignores its argument and builds a new wrapped connection each time
            // linq2db asks for one. Mapeamento.Esquema keeps the table and column mappings of the
            // ordinary contexts.
            return new BancoContexto(new DataOptions()
                .UseConnectionFactory(provedor, _ => new ConexaoNomesMaiusculos(new NpgsqlConnection(stringConexao)))
                .UseMappingSchema(Mapeamento.Esquema));
        }

        public override string ConnectionString { get => _conexao.ConnectionString; set => _conexao.ConnectionString = value; }
        public override string Database => _conexao.Database;
        public override string DataSource => _conexao.DataSource;
        public override string ServerVersion => _conexao.ServerVersion;
        public override ConnectionState State => _conexao.State;
        public override void ChangeDatabase(string databaseName) => _conexao.ChangeDatabase(databaseName);
        public override void Close() => _conexao.Close();
        public override void Open() => _conexao.Open();
        /// <summary>
        /// The transaction is the inner connection's own object, and Comando hands it straight to
        /// the inner command, so command and transaction belong to the same Npgsql connection.
        /// </summary>
        protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel) => _conexao.BeginTransaction(isolationLevel);
        /// <summary>
        /// Passing this makes the command report the wrapper as its connection, and
        /// ExecuteDbDataReader on it wraps the readers.
        /// </summary>
        protected override DbCommand CreateDbCommand() => new Comando(_conexao.CreateCommand(), this);

        /// <summary>
        /// The inner connection is disposed only on an explicit Dispose, not from a finalizer.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
                _conexao.Dispose();
            base.Dispose(disposing);
        }

        /// <summary>
        /// Forwards everything to the inner command except the reader it returns and the connection
        /// it reports.
        /// </summary>
        private sealed class Comando : DbCommand
        {
            private readonly DbCommand _comando;
            /// <summary>
            /// Starts as the wrapper connection; it is kept separately because the inner command's
            /// own connection is the raw Npgsql one.
            /// </summary>
            private DbConnection _conexao;

            public Comando(DbCommand comando, DbConnection conexao)
            {
                _comando = comando;
                _conexao = conexao;
            }

            public override string CommandText { get => _comando.CommandText; set => _comando.CommandText = value; }
            public override int CommandTimeout { get => _comando.CommandTimeout; set => _comando.CommandTimeout = value; }
            public override CommandType CommandType { get => _comando.CommandType; set => _comando.CommandType = value; }
            public override bool DesignTimeVisible { get => _comando.DesignTimeVisible; set => _comando.DesignTimeVisible = value; }
            public override UpdateRowSource UpdatedRowSource { get => _comando.UpdatedRowSource; set => _comando.UpdatedRowSource = value; }
            /// <summary>
            /// Setting the connection replaces only the reported object; the inner command keeps
            /// running on the connection that created it.
            /// </summary>
            protected override DbConnection DbConnection { get => _conexao; set => _conexao = value; }
            protected override DbParameterCollection DbParameterCollection => _comando.Parameters;
            protected override DbTransaction DbTransaction { get => _comando.Transaction; set => _comando.Transaction = value; }
            public override void Cancel() => _comando.Cancel();
            public override int ExecuteNonQuery() => _comando.ExecuteNonQuery();
            public override object ExecuteScalar() => _comando.ExecuteScalar();
            public override void Prepare() => _comando.Prepare();
            protected override DbParameter CreateDbParameter() => _comando.CreateParameter();
            /// <summary>
            /// The only place behaviour changes: every reader is wrapped so that GetName
            /// upper-cases.
            /// </summary>
            protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior) => new Leitor(_comando.ExecuteReader(behavior));

            protected override void Dispose(bool disposing)
            {
                if (disposing)
                    _comando.Dispose();
                base.Dispose(disposing);
            }
        }

        /// <summary>
        /// Forwards every member to the Npgsql reader except GetName.
        /// </summary>
        private sealed class Leitor : DbDataReader
        {
            private readonly DbDataReader _leitor;

            public Leitor(DbDataReader leitor)
            {
                _leitor = leitor;
            }

            /// <summary>
            /// ToUpperInvariant makes "cd_estado" become "CD_ESTADO" whatever the current culture
            /// is, so name-keyed lookups see the same keys as under SQL Server.
            /// </summary>
            public override string GetName(int ordinal) => _leitor.GetName(ordinal).ToUpperInvariant();

            public override object this[int ordinal] => _leitor[ordinal];
            /// <summary>
            /// Lookups by name go to the inner reader unchanged; only the names the reader reports
            /// are upper-cased.
            /// </summary>
            public override object this[string name] => _leitor[name];
            public override int Depth => _leitor.Depth;
            public override int FieldCount => _leitor.FieldCount;
            public override bool HasRows => _leitor.HasRows;
            public override bool IsClosed => _leitor.IsClosed;
            public override int RecordsAffected => _leitor.RecordsAffected;
            public override bool GetBoolean(int ordinal) => _leitor.GetBoolean(ordinal);
            public override byte GetByte(int ordinal) => _leitor.GetByte(ordinal);
            public override long GetBytes(int ordinal, long dataOffset, byte[] buffer, int bufferOffset, int length) => _leitor.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length);
            public override char GetChar(int ordinal) => _leitor.GetChar(ordinal);
            public override long GetChars(int ordinal, long dataOffset, char[] buffer, int bufferOffset, int length) => _leitor.GetChars(ordinal, dataOffset, buffer, bufferOffset, length);
            public override string GetDataTypeName(int ordinal) => _leitor.GetDataTypeName(ordinal);
            public override DateTime GetDateTime(int ordinal) => _leitor.GetDateTime(ordinal);
            public override decimal GetDecimal(int ordinal) => _leitor.GetDecimal(ordinal);
            public override double GetDouble(int ordinal) => _leitor.GetDouble(ordinal);
            /// <summary>
            /// Enumeration is done by the inner reader itself, so records obtained this way do not
            /// pass through the upper-casing GetName.
            /// </summary>
            public override IEnumerator GetEnumerator() => ((IEnumerable)_leitor).GetEnumerator();
            public override Type GetFieldType(int ordinal) => _leitor.GetFieldType(ordinal);
            public override float GetFloat(int ordinal) => _leitor.GetFloat(ordinal);
            public override Guid GetGuid(int ordinal) => _leitor.GetGuid(ordinal);
            public override short GetInt16(int ordinal) => _leitor.GetInt16(ordinal);
            public override int GetInt32(int ordinal) => _leitor.GetInt32(ordinal);
            public override long GetInt64(int ordinal) => _leitor.GetInt64(ordinal);
            public override int GetOrdinal(string name) => _leitor.GetOrdinal(name);
            public override string GetString(int ordinal) => _leitor.GetString(ordinal);
            public override object GetValue(int ordinal) => _leitor.GetValue(ordinal);
            public override int GetValues(object[] values) => _leitor.GetValues(values);
            public override bool IsDBNull(int ordinal) => _leitor.IsDBNull(ordinal);
            public override bool NextResult() => _leitor.NextResult();
            public override bool Read() => _leitor.Read();
            public override void Close() => _leitor.Close();
            /// <summary>
            /// The schema table also comes from the inner reader, with its column names as Npgsql
            /// gives them.
            /// </summary>
            public override DataTable GetSchemaTable() => _leitor.GetSchemaTable();

            /// <summary>
            /// Disposing the wrapper disposes the inner reader, which it owns.
            /// </summary>
            protected override void Dispose(bool disposing)
            {
                if (disposing)
                    _leitor.Dispose();
                base.Dispose(disposing);
            }
        }
    }
}
