// Stand-in for the COM library ADODB (Microsoft ActiveX Data Objects): Connection, Errors and Error.
// It hands on to ADO.NET: "Provider=SQLOLEDB..." strings open a System.Data.SqlClient connection (keys translated),
// "Provider=MSDASQL..." strings, DSN strings and strings without a provider (ADO's default) open System.Data.Odbc.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Data.Odbc;
using System.Data.SqlClient;
using System.Runtime.InteropServices;

namespace ADODB
{
    public class Connection
    {
        private string _connectionString = "";
        private string _defaultDatabase = "";
        internal DbConnection Db;
        internal DbTransaction Transaction;
        internal bool IsSql;

        public string ConnectionString
        {
            get => _connectionString;
            set { if (State != 0) throw Fail("Operation is not allowed when the object is open."); _connectionString = value ?? ""; }
        }
        public int ConnectionTimeout { get; set; } = 15;
        public int CommandTimeout { get; set; } = 30;
        public CursorLocationEnum CursorLocation { get; set; } = CursorLocationEnum.adUseServer;
        public Errors Errors { get; } = new Errors();
        /// <summary>
        /// Only open or closed is reported here; ADO's State can also be connecting, executing or
        /// fetching.
        /// </summary>
        public int State => Db != null && Db.State == ConnectionState.Open ? (int)ObjectStateEnum.adStateOpen : (int)ObjectStateEnum.adStateClosed;

        public string DefaultDatabase
        {
            get => Db != null && Db.State == ConnectionState.Open ? Db.Database : _defaultDatabase;
            set { _defaultDatabase = value ?? ""; if (Db != null && Db.State == ConnectionState.Open && value != "") Run(() => Db.ChangeDatabase(value)); }
        }

        public void Open(string ConnectionString = "", string UserID = "", string Password = "", int Options = -1)
        {
            if (State != 0) throw Fail("Operation is not allowed when the object is open.");
            if (!string.IsNullOrEmpty(ConnectionString)) _connectionString = ConnectionString;
            var conexao = new DbConnectionStringBuilder { ConnectionString = _connectionString ?? "" };
            if (!string.IsNullOrEmpty(UserID)) conexao["User ID"] = UserID;
            if (!string.IsNullOrEmpty(Password)) conexao["Password"] = Password;
            Db = CreateDbConnection(conexao.ConnectionString, ConnectionTimeout, out IsSql);
            Run(() =>
            {
                Db.Open();
                if (!string.IsNullOrEmpty(_defaultDatabase) && !string.Equals(Db.Database, _defaultDatabase, StringComparison.OrdinalIgnoreCase))
                    Db.ChangeDatabase(_defaultDatabase);
            });
        }

        public void Close()
        {
            if (Db == null) throw Fail("Operation is not allowed when the object is closed.");
            Transaction?.Dispose();
            Transaction = null;
            Db.Dispose();
            Db = null;
        }

        public Recordset Execute(string CommandText, [Optional] ref object RecordsAffected, int Options = -1)
        {
            var rs = new RecordsetClass();
            int affected = rs.OpenFrom(this, CommandText, null, CommandTypeEnum.adCmdText, Options, CommandTimeout,
                CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly);
            RecordsAffected = affected;
            return rs;
        }

        public int BeginTrans()
        {
            // A second BeginTrans fails here, so the nesting level returned is always 1, whereas
            // ADO returns the actual nesting level.
            if (Transaction != null) throw Fail("Only one transaction can be active on this connection.");
            Transaction = Run(() => Db.BeginTransaction());
            return 1;
        }

        public void CommitTrans()
        {
            if (Transaction == null) throw Fail("No transaction is active.");
            try { Run(() => Transaction.Commit()); } finally { Transaction.Dispose(); Transaction = null; }
        }

        public void RollbackTrans()
        {
            if (Transaction == null) throw Fail("No transaction is active.");
            try { Run(() => Transaction.Rollback()); } finally { Transaction.Dispose(); Transaction = null; }
        }

        internal DbConnection OpenDb()
        {
            if (State == 0) throw Fail("Operation is not allowed when the object is closed.");
            return Db;
        }

        internal DbCommand NewCommand(string text, CommandTypeEnum type, int timeout)
        {
            var cmd = OpenDb().CreateCommand();
            cmd.Transaction = Transaction;
            cmd.CommandTimeout = timeout;
            if (type == CommandTypeEnum.adCmdStoredProc) cmd.CommandType = System.Data.CommandType.StoredProcedure;
            else if (type == CommandTypeEnum.adCmdTable || type == CommandTypeEnum.adCmdTableDirect) text = "SELECT * FROM " + text;
            cmd.CommandText = text;
            return cmd;
        }

        internal DbDataAdapter NewAdapter() => IsSql ? (DbDataAdapter)new SqlDataAdapter() : new OdbcDataAdapter();
        internal DbCommandBuilder NewBuilder() => IsSql ? (DbCommandBuilder)new SqlCommandBuilder() : new OdbcCommandBuilder();

        // Runs a provider call and records a provider failure in Errors, as ADO does, before passing it on.
        internal T Run<T>(Func<T> action)
        {
            Errors.Clear();
            try { return action(); }
            catch (DbException ex) { Errors.Add(ex); throw; }
        }
        internal void Run(Action action) => Run(() => { action(); return 0; });

        internal static InvalidOperationException Fail(string message) => new InvalidOperationException(message);

        // Translates an OLE DB connection string to the ADO.NET provider that does the same work.
        internal static DbConnection CreateDbConnection(string connectionString, int timeout, out bool isSql)
        {
            var source = new DbConnectionStringBuilder();
            source.ConnectionString = connectionString ?? "";
            string provider = source.TryGetValue("Provider", out var p) ? Convert.ToString(p).Trim() : "";
            isSql = provider.StartsWith("SQLOLEDB", StringComparison.OrdinalIgnoreCase)
                 || provider.StartsWith("SQLNCLI", StringComparison.OrdinalIgnoreCase)
                 || provider.StartsWith("MSOLEDBSQL", StringComparison.OrdinalIgnoreCase);
            if (isSql)
            {
                var sql = new SqlConnectionStringBuilder { ConnectTimeout = timeout };
                foreach (string key in source.Keys)
                {
                    string value = Convert.ToString(source[key]).Trim();
                    switch (key.ToLowerInvariant())
                    {
                        case "provider": case "persist security info": case "use procedure for prepare": case "auto translate":
                        case "packet size": case "use encryption for data": case "tag with column collation when possible":
                            break;
                        case "integrated security":
                            sql.IntegratedSecurity = value.Equals("SSPI", StringComparison.OrdinalIgnoreCase) || value.Equals("true", StringComparison.OrdinalIgnoreCase);
                            break;
                        case "general timeout": break;
                        default:
                            sql[key] = value; // Data Source, Initial Catalog, User ID, Password, Connect Timeout, Application Name, Workstation ID...
                            break;
                    }
                }
                return new SqlConnection(sql.ConnectionString);
            }
            // Any provider other than the SQL Server ones and MSDASQL throws here, while ADO loads
            // whatever OLE DB provider the string names.
            if (provider.Length > 0 && !provider.StartsWith("MSDASQL", StringComparison.OrdinalIgnoreCase))
                throw new NotSupportedException("Provider not available here: " + provider);

            var parts = new List<string>();
            foreach (string key in source.Keys)
            {
                string value = Convert.ToString(source[key]).Trim();
                string name;
                switch (key.ToLowerInvariant())
                {
                    case "provider": case "persist security info": continue;
                    case "extended properties": parts.Add(value); continue;
                    case "data source": name = "DSN"; break;
                    case "user id": name = "UID"; break;
                    case "password": name = "PWD"; break;
                    case "initial catalog": name = "DATABASE"; break;
                    default: name = key; break;
                }
                parts.Add(name + "=" + (value.IndexOfAny(new[] { ';', '{', '}', '=' }) >= 0 ? "{" + value.Replace("}", "}}") + "}" : value));
            }
            return new OdbcConnection(string.Join(";", parts)) { ConnectionTimeout = timeout };
        }
    }

    public class ConnectionClass : Connection { }

    public class Error
    {
        public string Description { get; internal set; }
        public int Number { get; internal set; }
        public int NativeError { get; internal set; }
        public string Source { get; internal set; }
        public string SQLState { get; internal set; }
    }

    public class Errors : IEnumerable
    {
        private readonly List<Error> _items = new List<Error>();
        public int Count => _items.Count;
        public Error this[object Index] => _items[Convert.ToInt32(Index)];
        internal void Clear() => _items.Clear();
        public IEnumerator GetEnumerator() => _items.GetEnumerator();

        internal void Add(DbException ex)
        {
            if (ex is SqlException sql)
                foreach (SqlError e in sql.Errors)
                    _items.Add(new Error { Description = e.Message, Number = ex.ErrorCode, NativeError = e.Number, Source = e.Source, SQLState = e.State.ToString() });
            else if (ex is OdbcException odbc)
                foreach (OdbcError e in odbc.Errors)
                    _items.Add(new Error { Description = e.Message, Number = ex.ErrorCode, NativeError = e.NativeError, Source = e.Source, SQLState = e.SQLState });
            if (_items.Count == 0) _items.Add(new Error { Description = ex.Message, Number = ex.ErrorCode, Source = ex.Source });
        }
    }
}
