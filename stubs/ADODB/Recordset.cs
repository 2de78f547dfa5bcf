// Stand-in for the COM library ADODB (Microsoft ActiveX Data Objects): Recordset, Fields and Field.
// A Recordset is a client-side cursor over a DataTable filled from the ADO.NET provider of its Connection;
// AddNew/Update/Delete are written back to the table at once through the provider's DbCommandBuilder.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Globalization;
using System.Reflection;
using System.Runtime.CompilerServices;
using VbOps = Microsoft.VisualBasic.CompilerServices.Operators;

namespace ADODB
{
    public class _Recordset
    {
        private Connection _conn;
        private object _source = "";
        private Command _sourceCommand;
        private CommandTypeEnum _sourceType = CommandTypeEnum.adCmdText;
        private int _options = -1;
        private DataTable _table;
        private DataView _view;
        private string[] _names;
        private Dictionary<string, int> _ordinals;
        private DataTable _schema;
        private Fields _fields;
        private int _pos;
        private DataRow _newRow;
        private bool _deleted;
        private object _filter = 0;
        private DbDataAdapter _writer;

        public _Recordset() { _fields = new Fields(this); }

        /// <summary>
        /// CursorLocation and CursorType are stored but never change how rows are read. Every
        /// recordset loads all its rows into memory, so MovePrevious and RecordCount always work.
        /// ADO instead rejects MovePrevious on a forward-only cursor and reports RecordCount as -1
        /// for it.
        /// </summary>
        public CursorLocationEnum CursorLocation { get; set; } = CursorLocationEnum.adUseServer;
        public CursorTypeEnum CursorType { get; set; } = CursorTypeEnum.adOpenForwardOnly;
        public LockTypeEnum LockType { get; set; } = LockTypeEnum.adLockReadOnly;
        public int State => _table != null ? (int)ObjectStateEnum.adStateOpen : (int)ObjectStateEnum.adStateClosed;
        public Fields Fields => _fields;

        public object this[object Index]
        {
            get => _fields[Index];
            set => _fields[Index].Value = value;
        }

        public object ActiveConnection
        {
            get => _conn;
            set
            {
                if (value == null || value is DBNull || value is Missing) { _conn = null; return; }
                if (value is Connection c) { _conn = c; return; }
                var created = new ConnectionClass();
                created.Open(Convert.ToString(value));
                _conn = created;
            }
        }

        public object Source
        {
            get => _sourceCommand != null ? (object)_sourceCommand : _source;
            set
            {
                if (State != 0) throw Connection.Fail("Operation is not allowed when the object is open.");
                _sourceCommand = value as Command;
                _source = _sourceCommand != null ? _sourceCommand.CommandText : Convert.ToString(value);
            }
        }

        public void Open(object Source = null, object ActiveConnection = null, CursorTypeEnum CursorType = CursorTypeEnum.adOpenUnspecified,
                         LockTypeEnum LockType = LockTypeEnum.adLockUnspecified, int Options = -1)
        {
            if (State != 0) throw Connection.Fail("Operation is not allowed when the object is open.");
            if (Source != null && !(Source is Missing)) this.Source = Source;
            if (ActiveConnection != null && !(ActiveConnection is Missing)) this.ActiveConnection = ActiveConnection;
            else if (_conn == null && _sourceCommand != null) _conn = _sourceCommand.Connection;
            if (_conn == null) throw Connection.Fail("The connection cannot be used to perform this operation. It is either closed or invalid in this context.");
            if (CursorType != CursorTypeEnum.adOpenUnspecified) this.CursorType = CursorType;
            if (LockType != LockTypeEnum.adLockUnspecified) this.LockType = LockType;
            var type = _sourceCommand != null ? _sourceCommand.CommandType : (CommandTypeEnum)(Options == -1 ? -1 : Options & 0xFFFF & ~(int)ExecuteOptionEnum.adExecuteNoRecords);
            if ((int)type <= 0 || type == CommandTypeEnum.adCmdUnknown) type = CommandTypeEnum.adCmdText;
            OpenFrom(_conn, Convert.ToString(_source), _sourceCommand, type, Options, _sourceCommand?.CommandTimeout ?? _conn.CommandTimeout, this.CursorType, this.LockType);
        }

        // Runs the source on the connection; a statement that returns rows leaves the recordset open over them.
        internal int OpenFrom(Connection conn, string text, Command command, CommandTypeEnum type, int options, int timeout,
                              CursorTypeEnum cursorType, LockTypeEnum lockType)
        {
            _conn = conn;
            _source = text;
            _sourceCommand = command;
            _sourceType = type;
            _options = options;
            CursorType = cursorType;
            LockType = lockType;
            using (var cmd = conn.NewCommand(text, type, timeout))
            {
                var parameters = command?.Bind(cmd, conn.IsSql);
                return conn.Run(() =>
                {
                    if (options != -1 && (options & (int)ExecuteOptionEnum.adExecuteNoRecords) != 0)
                    {
                        int n = cmd.ExecuteNonQuery();
                        command?.ReadBack(parameters);
                        return n;
                    }
                    int affected;
                    using (var reader = cmd.ExecuteReader())
                    {
                        if (reader.FieldCount > 0) Load(reader);
                        // Any further result sets are read through and dropped. ADO keeps them, so
                        // NextRecordset can return them.
                        while (reader.NextResult()) { }
                        affected = reader.RecordsAffected;
                    }
                    command?.ReadBack(parameters);
                    return affected;
                });
            }
        }

        private void Load(DbDataReader reader)
        {
            var table = new DataTable("Table") { Locale = CultureInfo.InvariantCulture };
            _names = new string[reader.FieldCount];
            _ordinals = new Dictionary<string, int>(StringComparer.OrdinalIgnoreCase);
            for (int i = 0; i < reader.FieldCount; i++)
            {
                _names[i] = reader.GetName(i) ?? "";
                if (!_ordinals.ContainsKey(_names[i])) _ordinals[_names[i]] = i;
                string columnName = _names[i].Length == 0 || table.Columns.Contains(_names[i]) ? "Column" + (i + 1) + "_" + _names[i] : _names[i];
                table.Columns.Add(columnName, reader.GetFieldType(i) ?? typeof(object));
            }
            try { _schema = reader.GetSchemaTable(); } catch (Exception) { _schema = null; }
            var values = new object[reader.FieldCount];
            table.BeginLoadData();
            while (reader.Read())
            {
                reader.GetValues(values);
                table.Rows.Add(values);
            }
            table.EndLoadData();
            table.AcceptChanges();
            _table = table;
            _view = new DataView(table);
            _filter = 0;
            _writer = null;
            _newRow = null;
            _deleted = false;
            _fields.Reset(_names.Length);
            _pos = 0;
        }

        public void Close()
        {
            if (State == 0) throw Connection.Fail("Operation is not allowed when the object is closed.");
            _newRow = null;
            _writer?.Dispose();
            _writer = null;
            _view = null;
            _table = null;
            _fields.Reset(0);
        }

        public int RecordCount => Open().Count + (_newRow != null ? 1 : 0);
        public bool EOF => Open() != null && _newRow == null && !_deleted && _pos >= _view.Count;
        public bool BOF => Open() != null && _newRow == null && !_deleted && (_view.Count == 0 || _pos < 0);

        public int AbsolutePosition
        {
            get
            {
                if (EOF) return (int)PositionEnum.adPosEOF;
                if (BOF) return (int)PositionEnum.adPosBOF;
                return _newRow != null ? _view.Count + 1 : _pos + 1;
            }
            set
            {
                if (value < 1 || value > Open().Count) throw new ArgumentOutOfRangeException(nameof(value), "Arguments are of the wrong type, are out of acceptable range, or are in conflict with one another.");
                Move(value - 1);
            }
        }

        public void MoveNext()
        {
            if (EOF) throw Connection.Fail("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.");
            Move(_deleted ? _pos : _pos + 1);
        }
        public void MovePrevious()
        {
            if (BOF) throw Connection.Fail("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.");
            Move(_pos - 1);
        }
        public void MoveFirst() => Move(0);
        public void MoveLast() => Move(Open().Count - 1);

        private void Move(int position)
        {
            Open();
            if (IsEditing) Update();
            _deleted = false;
            _pos = Math.Max(-1, Math.Min(position, _view.Count));
        }

        private bool IsEditing => _newRow != null || CurrentRowIfAny()?.RowState == DataRowState.Modified;

        public EditModeEnum EditMode
        {
            get
            {
                Open();
                if (_newRow != null) return EditModeEnum.adEditAdd;
                if (_deleted) return EditModeEnum.adEditDelete;
                return IsEditing ? EditModeEnum.adEditInProgress : EditModeEnum.adEditNone;
            }
        }

        public object Filter
        {
            get => _filter;
            set
            {
                Open();
                if (IsEditing) Update();
                string text = value is string s ? s : "";
                // In ADO, Filter also accepts an array of bookmarks and the other FilterGroupEnum
                // constants. Here those throw NotSupportedException.
                if (!(value is string) && Convert.ToInt32(value) != (int)FilterGroupEnum.adFilterNone)
                    throw new NotSupportedException("Only criteria strings and adFilterNone are supported as a Filter.");
                _view.RowFilter = text;
                _filter = text.Length == 0 ? (object)0 : text;
                _deleted = false;
                _pos = 0;
            }
        }

        public string Sort
        {
            get => _view?.Sort ?? "";
            set
            {
                Open();
                if (IsEditing) Update();
                _view.Sort = value ?? "";
                _deleted = false;
                _pos = 0;
            }
        }

        public void Find(string Criteria, int SkipRecords = 0, SearchDirectionEnum SearchDirection = SearchDirectionEnum.adSearchForward, object Start = null)
        {
            Open();
            if (IsEditing) Update();
            var matches = new HashSet<DataRow>();
            // The criteria go through DataTable.Select expression syntax, so this stub accepts
            // conditions that combine several columns with AND or OR. ADO's Find accepts a
            // single-column criterion only.
            foreach (DataRow row in _table.Select(Criteria)) matches.Add(row);
            int step = SearchDirection == SearchDirectionEnum.adSearchBackward ? -1 : 1;
            int start = Start is int bookmark ? bookmark - 1 : _pos;
            for (int i = start + step * SkipRecords; i >= 0 && i < _view.Count; i += step)
                if (matches.Contains(_view[i].Row)) { _pos = i; _deleted = false; return; }
            _pos = step > 0 ? _view.Count : -1;
        }

        public void AddNew(object FieldList = null, object Values = null)
        {
            Writable();
            if (IsEditing) Update();
            _newRow = _table.NewRow();
            _deleted = false;
            Assign(FieldList, Values);
        }

        /// <summary>
        /// Each change is written as soon as Update runs, even under adLockBatchOptimistic. ADO
        /// holds batch-mode changes until UpdateBatch.
        /// </summary>
        public void Update(object Fields = null, object Values = null)
        {
            Writable();
            Assign(Fields, Values);
            var row = _newRow ?? CurrentRow();
            if (_newRow != null) _table.Rows.Add(_newRow);
            else if (row.RowState != DataRowState.Modified) return;
            try { Write(row); }
            catch
            {
                if (_newRow != null) _table.Rows.Remove(_newRow);
                throw;
            }
            if (_newRow != null)
            {
                _newRow = null;
                ReadIdentity(row);
                _pos = IndexOf(row);
            }
        }

        public void CancelUpdate()
        {
            Open();
            if (_newRow != null) { _newRow = null; return; }
            var row = CurrentRowIfAny();
            if (row != null && row.RowState == DataRowState.Modified) row.RejectChanges();
        }

        public void Delete(AffectEnum AffectRecords = AffectEnum.adAffectCurrent)
        {
            Writable();
            // ADO also accepts adAffectGroup, which deletes every record that passes the current
            // Filter. This stub throws for it.
            if (AffectRecords != AffectEnum.adAffectCurrent) throw new NotSupportedException("Only adAffectCurrent is supported.");
            if (_newRow != null) { _newRow = null; return; }
            var row = CurrentRow();
            row.Delete();
            try { Write(row); }
            catch { row.RejectChanges(); throw; }
            _deleted = true;
        }

        public void Requery(int Options = -1)
        {
            Open();
            var filter = _filter;
            var sort = _view.Sort;
            Close();
            OpenFrom(_conn, Convert.ToString(_source), _sourceCommand, _sourceType, Options == -1 ? _options : Options,
                _sourceCommand?.CommandTimeout ?? _conn.CommandTimeout, CursorType, LockType);
            if (State != 0)
            {
                if (sort.Length > 0) _view.Sort = sort;
                if (filter is string) Filter = filter;
            }
        }

        /// <summary>
        /// Any LockType is accepted and given to the clone. ADO's Clone allows only
        /// adLockUnspecified or adLockReadOnly.
        /// </summary>
        public Recordset Clone(LockTypeEnum LockType = LockTypeEnum.adLockUnspecified)
        {
            Open();
            _Recordset clone = new RecordsetClass();
            clone.Copy(this, LockType);
            return (Recordset)clone;
        }

        private void Copy(_Recordset from, LockTypeEnum lockType)
        {
            _conn = from._conn; _source = from._source; _sourceCommand = from._sourceCommand; _sourceType = from._sourceType; _options = from._options;
            _table = from._table; _view = new DataView(_table); _names = from._names; _ordinals = from._ordinals; _schema = from._schema;
            CursorLocation = from.CursorLocation; CursorType = from.CursorType;
            LockType = lockType == LockTypeEnum.adLockUnspecified ? from.LockType : lockType;
            _fields.Reset(_names.Length);
        }

        private DataView Open() => _view ?? throw Connection.Fail("Operation is not allowed when the object is closed.");

        private void Writable()
        {
            Open();
            if (LockType == LockTypeEnum.adLockReadOnly)
                throw Connection.Fail("Current Recordset does not support updating. This may be a limitation of the provider, or of the selected locktype.");
        }

        private DataRow CurrentRowIfAny() => _newRow ?? (_view != null && !_deleted && _pos >= 0 && _pos < _view.Count ? _view[_pos].Row : null);

        private DataRow CurrentRow()
        {
            return CurrentRowIfAny() ?? throw Connection.Fail("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.");
        }

        private int IndexOf(DataRow row)
        {
            for (int i = 0; i < _view.Count; i++) if (_view[i].Row == row) return i;
            return 0;
        }

        private void Assign(object names, object values)
        {
            if (names == null || names is Missing) return;
            if (names is Array list)
            {
                var array = (Array)values;
                for (int i = 0; i < list.Length; i++) SetValue(Ordinal(list.GetValue(i)), array.GetValue(i));
            }
            else SetValue(Ordinal(names), values);
        }

        // Writes one changed row back to its table through the provider's command builder.
        private void Write(DataRow row)
        {
            if (_writer == null)
            {
                var adapter = _conn.NewAdapter();
                adapter.SelectCommand = _conn.NewCommand(Convert.ToString(_source), _sourceType, _conn.CommandTimeout);
                var builder = _conn.NewBuilder();
                builder.ConflictOption = ConflictOption.OverwriteChanges;
                builder.DataAdapter = adapter;
                if (adapter is System.Data.SqlClient.SqlDataAdapter sql) sql.RowUpdating += (s, e) => { if (e.Command != null) ((System.Data.IDbCommand)e.Command).Transaction = _conn.Transaction; };
                if (adapter is System.Data.Odbc.OdbcDataAdapter odbc) odbc.RowUpdating += (s, e) => { if (e.Command != null) ((System.Data.IDbCommand)e.Command).Transaction = _conn.Transaction; };
                _writer = adapter;
            }
            _writer.SelectCommand.Transaction = _conn.Transaction;
            _conn.Run(() => _writer.Update(new[] { row }));
        }

        // As ADO's client cursor does, an inserted row gets the value the server generated for its identity column.
        private void ReadIdentity(DataRow row)
        {
            for (int i = 0; i < _names.Length; i++)
            {
                if (!(row[i] is DBNull) || !true.Equals(Schema(i, "IsAutoIncrement"))) continue;
                bool postgres = _conn.Db is System.Data.Odbc.OdbcConnection odbc && odbc.Driver.IndexOf("psql", StringComparison.OrdinalIgnoreCase) >= 0;
                using (var cmd = _conn.NewCommand(postgres ? "SELECT lastval()" : "SELECT @@IDENTITY", CommandTypeEnum.adCmdText, _conn.CommandTimeout))
                {
                    var value = _conn.Run(() => cmd.ExecuteScalar());
                    if (value != null && !(value is DBNull)) row[i] = value;
                }
                row.AcceptChanges();
                return;
            }
        }

        internal int Ordinal(object index)
        {
            Open();
            if (index is string name)
            {
                if (_ordinals.TryGetValue(name.Trim(), out int ordinal)) return ordinal;
            }
            else if (index != null && !(index is Field))
            {
                int ordinal = Convert.ToInt32(index);
                if (ordinal >= 0 && ordinal < _names.Length) return ordinal;
            }
            else if (index is Field f) return Ordinal(f.Name);
            // ADO reports an unknown name or ordinal as a COM error, which .NET interop surfaces
            // as a COMException. This stub throws an IndexOutOfRangeException instead.
            throw new IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal.");
        }

        internal int FieldCount => _names?.Length ?? 0;
        internal string FieldName(int ordinal) => _names[ordinal];
        internal Type FieldType(int ordinal) => _table.Columns[ordinal].DataType;
        internal object Schema(int ordinal, string column)
        {
            if (_schema == null || !_schema.Columns.Contains(column) || ordinal >= _schema.Rows.Count) return null;
            var value = _schema.Rows[ordinal][column];
            return value is DBNull ? null : value;
        }

        internal object GetValue(int ordinal) => CurrentRow()[ordinal];

        internal void SetValue(int ordinal, object value)
        {
            var row = CurrentRow();
            if (value is Field f) value = f.Value;
            row[ordinal] = value ?? DBNull.Value;
        }
    }

    public class Recordset : _Recordset { }

    public class RecordsetClass : Recordset { }

    public class Fields : IEnumerable
    {
        private readonly _Recordset _owner;
        private Field[] _items = new Field[0];
        internal Fields(_Recordset owner) { _owner = owner; }
        internal void Reset(int count)
        {
            _items = new Field[count];
            for (int i = 0; i < count; i++) _items[i] = new Field(_owner, i);
        }
        public int Count => _owner.State == 0 ? 0 : _items.Length;
        public Field this[object Index] => _items[_owner.Ordinal(Index)];
        public IEnumerator GetEnumerator() => ((IEnumerable)_items).GetEnumerator();
    }

    public class Field : IConvertible
    {
        private readonly _Recordset _owner;
        private readonly int _ordinal;
        internal Field(_Recordset owner, int ordinal) { _owner = owner; _ordinal = ordinal; }

        public object Value
        {
            get => _owner.GetValue(_ordinal);
            set => _owner.SetValue(_ordinal, value);
        }
        public string Name => _owner.FieldName(_ordinal);
        public DataTypeEnum Type => TypeOf(_owner.FieldType(_ordinal), Convert.ToString(_owner.Schema(_ordinal, "DataTypeName")));
        public int DefinedSize => Convert.ToInt32(_owner.Schema(_ordinal, "ColumnSize") ?? 0);
        public byte Precision => Convert.ToByte(Math.Min(255, Convert.ToInt32(_owner.Schema(_ordinal, "NumericPrecision") ?? 0)));
        public byte NumericScale => Convert.ToByte(Math.Min(255, Math.Max(0, Convert.ToInt32(_owner.Schema(_ordinal, "NumericScale") ?? 0))));

        internal static DataTypeEnum TypeOf(Type type, string providerName)
        {
            switch (System.Type.GetTypeCode(type))
            {
                case TypeCode.String:
                    providerName = (providerName ?? "").ToLowerInvariant();
                    if (providerName == "varchar" || providerName == "char" || providerName == "text") return providerName == "text" ? DataTypeEnum.adLongVarChar : providerName == "char" ? DataTypeEnum.adChar : DataTypeEnum.adVarChar;
                    return providerName == "ntext" ? DataTypeEnum.adLongVarWChar : providerName == "nchar" ? DataTypeEnum.adWChar : DataTypeEnum.adVarWChar;
                case TypeCode.Int16: return DataTypeEnum.adSmallInt;
                case TypeCode.Int32: return DataTypeEnum.adInteger;
                case TypeCode.Int64: return DataTypeEnum.adBigInt;
                case TypeCode.Byte: return DataTypeEnum.adUnsignedTinyInt;
                case TypeCode.SByte: return DataTypeEnum.adTinyInt;
                case TypeCode.Boolean: return DataTypeEnum.adBoolean;
                // Every decimal column maps to adNumeric. Through ADO, a SQL Server money column
                // reports adCurrency.
                case TypeCode.Decimal: return DataTypeEnum.adNumeric;
                case TypeCode.Double: return DataTypeEnum.adDouble;
                case TypeCode.Single: return DataTypeEnum.adSingle;
                case TypeCode.DateTime: return DataTypeEnum.adDBTimeStamp;
            }
            if (type == typeof(byte[])) return DataTypeEnum.adVarBinary;
            if (type == typeof(Guid)) return DataTypeEnum.adGUID;
            return DataTypeEnum.adVariant;
        }

        /// <summary>
        /// This returns the field's value as text. On ADO's interop Field, ToString gives the COM
        /// wrapper's type name.
        /// </summary>
        public override string ToString() => Convert.ToString(Value, CultureInfo.CurrentCulture);

        // VB operators on a Field used as a value (If rs!COL = 3, rs("A") + 1, "x" & rs!COL) work on its Value, as on ADO's default property.
        private static object V_(object o) => o is Field f ? f.Value : o;
        public static object operator ==(Field a, object b) => VbOps.CompareObjectEqual(V_(a), V_(b), false);
        public static object operator ==(object a, Field b) => VbOps.CompareObjectEqual(V_(a), V_(b), false);
        public static object operator ==(Field a, Field b) => VbOps.CompareObjectEqual(V_(a), V_(b), false);
        public static object operator !=(Field a, object b) => VbOps.CompareObjectNotEqual(V_(a), V_(b), false);
        public static object operator !=(object a, Field b) => VbOps.CompareObjectNotEqual(V_(a), V_(b), false);
        public static object operator !=(Field a, Field b) => VbOps.CompareObjectNotEqual(V_(a), V_(b), false);
        public static object operator <(Field a, object b) => VbOps.CompareObjectLess(V_(a), V_(b), false);
        public static object operator <(object a, Field b) => VbOps.CompareObjectLess(V_(a), V_(b), false);
        public static object operator <(Field a, Field b) => VbOps.CompareObjectLess(V_(a), V_(b), false);
        public static object operator >(Field a, object b) => VbOps.CompareObjectGreater(V_(a), V_(b), false);
        public static object operator >(object a, Field b) => VbOps.CompareObjectGreater(V_(a), V_(b), false);
        public static object operator >(Field a, Field b) => VbOps.CompareObjectGreater(V_(a), V_(b), false);
        public static object operator <=(Field a, object b) => VbOps.CompareObjectLessEqual(V_(a), V_(b), false);
        public static object operator <=(object a, Field b) => VbOps.CompareObjectLessEqual(V_(a), V_(b), false);
        public static object operator <=(Field a, Field b) => VbOps.CompareObjectLessEqual(V_(a), V_(b), false);
        public static object operator >=(Field a, object b) => VbOps.CompareObjectGreaterEqual(V_(a), V_(b), false);
        public static object operator >=(object a, Field b) => VbOps.CompareObjectGreaterEqual(V_(a), V_(b), false);
        public static object operator >=(Field a, Field b) => VbOps.CompareObjectGreaterEqual(V_(a), V_(b), false);
        public static object operator +(Field a, object b) => VbOps.AddObject(V_(a), V_(b));
        public static object operator +(object a, Field b) => VbOps.AddObject(V_(a), V_(b));
        public static object operator +(Field a, Field b) => VbOps.AddObject(V_(a), V_(b));
        public static object operator -(Field a, object b) => VbOps.SubtractObject(V_(a), V_(b));
        public static object operator -(object a, Field b) => VbOps.SubtractObject(V_(a), V_(b));
        public static object operator -(Field a, Field b) => VbOps.SubtractObject(V_(a), V_(b));
        public static object operator *(Field a, object b) => VbOps.MultiplyObject(V_(a), V_(b));
        public static object operator *(object a, Field b) => VbOps.MultiplyObject(V_(a), V_(b));
        public static object operator *(Field a, Field b) => VbOps.MultiplyObject(V_(a), V_(b));
        public static object operator /(Field a, object b) => VbOps.DivideObject(V_(a), V_(b));
        public static object operator /(object a, Field b) => VbOps.DivideObject(V_(a), V_(b));
        public static object operator /(Field a, Field b) => VbOps.DivideObject(V_(a), V_(b));
        [SpecialName] public static object op_Concatenate(Field a, object b) => VbOps.ConcatenateObject(V_(a), V_(b));
        [SpecialName] public static object op_Concatenate(object a, Field b) => VbOps.ConcatenateObject(V_(a), V_(b));
        [SpecialName] public static object op_Concatenate(Field a, Field b) => VbOps.ConcatenateObject(V_(a), V_(b));
        [SpecialName] public static object op_IntegerDivision(Field a, object b) => VbOps.IntDivideObject(V_(a), V_(b));
        [SpecialName] public static object op_IntegerDivision(object a, Field b) => VbOps.IntDivideObject(V_(a), V_(b));
        [SpecialName] public static object op_IntegerDivision(Field a, Field b) => VbOps.IntDivideObject(V_(a), V_(b));
        public override bool Equals(object obj) => ReferenceEquals(this, obj);
        public override int GetHashCode() => base.GetHashCode();

        // The value's conversions, so that VB reads a Field used as a value (CStr(rs!COL), rs("COL") > 0) as its Value, as ADO's default property does.
        private IConvertible V => Value as IConvertible ?? throw new InvalidCastException("The field value cannot be converted.");
        public TypeCode GetTypeCode() => Value is IConvertible c ? c.GetTypeCode() : TypeCode.Object;
        public bool ToBoolean(IFormatProvider provider) => V.ToBoolean(provider);
        public byte ToByte(IFormatProvider provider) => V.ToByte(provider);
        public char ToChar(IFormatProvider provider) => V.ToChar(provider);
        public DateTime ToDateTime(IFormatProvider provider) => V.ToDateTime(provider);
        public decimal ToDecimal(IFormatProvider provider) => V.ToDecimal(provider);
        public double ToDouble(IFormatProvider provider) => V.ToDouble(provider);
        public short ToInt16(IFormatProvider provider) => V.ToInt16(provider);
        public int ToInt32(IFormatProvider provider) => V.ToInt32(provider);
        public long ToInt64(IFormatProvider provider) => V.ToInt64(provider);
        public sbyte ToSByte(IFormatProvider provider) => V.ToSByte(provider);
        public float ToSingle(IFormatProvider provider) => V.ToSingle(provider);
        public string ToString(IFormatProvider provider) => V.ToString(provider);
        public object ToType(Type conversionType, IFormatProvider provider) => conversionType.IsInstanceOfType(Value) ? Value : V.ToType(conversionType, provider);
        public ushort ToUInt16(IFormatProvider provider) => V.ToUInt16(provider);
        public uint ToUInt32(IFormatProvider provider) => V.ToUInt32(provider);
        public ulong ToUInt64(IFormatProvider provider) => V.ToUInt64(provider);
    }
}
