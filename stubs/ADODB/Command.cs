// Stand-in for the COM library ADODB (Microsoft ActiveX Data Objects): Command, Parameters and Parameter.
// A Command runs on its Connection's ADO.NET provider; its "?" markers become @P1.. for SqlClient and stay for ODBC.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Text;

namespace ADODB
{
    public class Command
    {
        internal Connection Connection;
        public string CommandText { get; set; } = "";
        public CommandTypeEnum CommandType { get; set; } = CommandTypeEnum.adCmdUnknown;
        public int CommandTimeout { get; set; } = 30;
        public Parameters Parameters { get; } = new Parameters();

        public object ActiveConnection
        {
            get => Connection;
            set
            {
                if (value == null || value is DBNull) { Connection = null; return; }
                if (value is Connection c) { Connection = c; return; }
                var created = new ConnectionClass();
                created.Open(Convert.ToString(value));
                Connection = created;
            }
        }

        public Parameter CreateParameter(string Name = "", DataTypeEnum Type = DataTypeEnum.adEmpty,
                                         ParameterDirectionEnum Direction = ParameterDirectionEnum.adParamInput, int Size = 0, object Value = null)
            => new Parameter { Name = Name ?? "", Type = Type, Direction = Direction, Size = Size, Value = Value is Missing ? null : Value };

        public Recordset Execute([Optional] ref object RecordsAffected, [Optional] ref object Parameters, int Options = -1)
        {
            // Failures here are InvalidOperationException with ADO's message text, while the COM
            // ADODB library reports its errors to .NET as COMException with an HRESULT.
            if (Connection == null) throw Connection.Fail("The connection cannot be used to perform this operation. It is either closed or invalid in this context.");
            if (Parameters is Array values)
                for (int i = 0; i < values.Length && i < this.Parameters.Count; i++) this.Parameters[i].Value = values.GetValue(i);
            // An unknown or unspecified command type always runs as text in this stub, while ADO
            // itself first works out whether the text names a table, a stored procedure or a
            // statement.
            var type = CommandType == CommandTypeEnum.adCmdUnknown || CommandType == CommandTypeEnum.adCmdUnspecified ? CommandTypeEnum.adCmdText : CommandType;
            var rs = new RecordsetClass();
            RecordsAffected = rs.OpenFrom(Connection, CommandText, this, type, Options, CommandTimeout,
                CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly);
            return rs;
        }

        // Puts the parameters on the provider command; SqlClient takes named markers where ADO's text has "?",
        // and an ODBC call escape, which SQL Server's OLE DB provider accepts, as EXEC.
        internal List<DbParameter> Bind(DbCommand cmd, bool isSql)
        {
            var bound = new List<DbParameter>();
            if (isSql && cmd.CommandType == System.Data.CommandType.Text)
            {
                var chamada = System.Text.RegularExpressions.Regex.Match(cmd.CommandText ?? "", @"^\s*\{\s*call\s+([^\s(}]+)\s*(?:\((.*)\))?\s*\}\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase | System.Text.RegularExpressions.RegexOptions.Singleline);
                if (chamada.Success) cmd.CommandText = "EXEC " + chamada.Groups[1].Value + " " + chamada.Groups[2].Value;
                cmd.CommandText = NameMarkers(cmd.CommandText);
            }
            for (int i = 0; i < Parameters.Count; i++)
            {
                var p = Parameters[i];
                var db = cmd.CreateParameter();
                db.ParameterName = isSql ? (cmd.CommandType == System.Data.CommandType.Text || string.IsNullOrEmpty(p.Name) ? "@P" + (i + 1) : p.Name) : p.Name;
                db.DbType = p.DbType;
                db.Direction = p.Direction == ParameterDirectionEnum.adParamOutput ? ParameterDirection.Output
                             : p.Direction == ParameterDirectionEnum.adParamInputOutput ? ParameterDirection.InputOutput
                             : p.Direction == ParameterDirectionEnum.adParamReturnValue ? ParameterDirection.ReturnValue : ParameterDirection.Input;
                if (p.Size > 0) db.Size = p.Size;
                if (p.Precision > 0) db.Precision = p.Precision;
                if (p.NumericScale > 0) db.Scale = p.NumericScale;
                db.Value = p.Value ?? DBNull.Value;
                cmd.Parameters.Add(db);
                bound.Add(db);
            }
            return bound;
        }

        internal void ReadBack(List<DbParameter> bound)
        {
            if (bound == null) return;
            for (int i = 0; i < bound.Count; i++)
                if (bound[i].Direction != ParameterDirection.Input) Parameters[i].Value = bound[i].Value;
        }

        private static string NameMarkers(string text)
        {
            var sb = new StringBuilder();
            char quote = '\0';
            int n = 0;
            foreach (char ch in text ?? "")
            {
                if (quote != '\0') { if (ch == quote) quote = '\0'; sb.Append(ch); }
                else if (ch == '\'' || ch == '"') { quote = ch; sb.Append(ch); }
                else if (ch == '[') { quote = ']'; sb.Append(ch); }
                else if (ch == '?') sb.Append("@P").Append(++n);
                else sb.Append(ch);
            }
            return sb.ToString();
        }
    }

    public class CommandClass : Command { }

    public class Parameter
    {
        public string Name { get; set; } = "";
        public DataTypeEnum Type { get; set; }
        public ParameterDirectionEnum Direction { get; set; } = ParameterDirectionEnum.adParamInput;
        public int Size { get; set; }
        public object Value { get; set; }
        public byte Precision { get; set; }
        public byte NumericScale { get; set; }

        internal DbType DbType
        {
            get
            {
                switch (Type)
                {
                    case DataTypeEnum.adVarWChar: case DataTypeEnum.adLongVarWChar: case DataTypeEnum.adBSTR: return DbType.String;
                    case DataTypeEnum.adWChar: return DbType.StringFixedLength;
                    case DataTypeEnum.adVarChar: case DataTypeEnum.adLongVarChar: return DbType.AnsiString;
                    case DataTypeEnum.adChar: return DbType.AnsiStringFixedLength;
                    case DataTypeEnum.adInteger: return DbType.Int32;
                    case DataTypeEnum.adSmallInt: return DbType.Int16;
                    case DataTypeEnum.adBigInt: return DbType.Int64;
                    case DataTypeEnum.adTinyInt: case DataTypeEnum.adUnsignedTinyInt: return DbType.Byte;
                    case DataTypeEnum.adBoolean: return DbType.Boolean;
                    case DataTypeEnum.adDouble: return DbType.Double;
                    case DataTypeEnum.adSingle: return DbType.Single;
                    case DataTypeEnum.adCurrency: return DbType.Currency;
                    case DataTypeEnum.adNumeric: case DataTypeEnum.adDecimal: case DataTypeEnum.adVarNumeric: return DbType.Decimal;
                    case DataTypeEnum.adDate: case DataTypeEnum.adDBTimeStamp: return DbType.DateTime;
                    case DataTypeEnum.adDBDate: return DbType.Date;
                    case DataTypeEnum.adDBTime: return DbType.Time;
                    case DataTypeEnum.adGUID: return DbType.Guid;
                    case DataTypeEnum.adBinary: case DataTypeEnum.adVarBinary: case DataTypeEnum.adLongVarBinary: return DbType.Binary;
                    default: return DbType.Object;
                }
            }
        }
    }

    public class Parameters : IEnumerable
    {
        private readonly List<Parameter> _items = new List<Parameter>();
        public int Count => _items.Count;
        public void Append(object Object) => _items.Add((Parameter)Object);
        public Parameter this[object Index]
        {
            get
            {
                if (Index is string name)
                {
                    var found = _items.Find(p => string.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase));
                    return found ?? throw new IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal.");
                }
                return _items[Convert.ToInt32(Index)];
            }
        }
        public IEnumerator GetEnumerator() => _items.GetEnumerator();
    }
}
