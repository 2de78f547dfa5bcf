// Stand-in for CrystalDecisions.CrystalReports.Engine (Crystal Reports runtime, a report renderer that
// no registry serves, and no report layout ships with the program). A plain stand-in that lets the
// callers run: it keeps the layout path, logons, formulas, parameters and print settings they set;
// ExportToDisk and PrintToPrinter render nothing (they only record the last request).
using System;
using System.Collections;
using System.Collections.Generic;
using CrystalDecisions.Shared;

namespace CrystalDecisions.CrystalReports.Engine
{
    public class CrystalReportsException : Exception
    {
        public CrystalReportsException() { }
        public CrystalReportsException(string message) : base(message) { }
        public CrystalReportsException(string message, Exception inner) : base(message, inner) { }
    }

    public class FormulaFieldDefinition
    {
        public string Name { get; internal set; }
        public string Text { get; set; }
    }

    public class FormulaFieldDefinitions : IEnumerable
    {
        private readonly Dictionary<string, FormulaFieldDefinition> _items = new Dictionary<string, FormulaFieldDefinition>(StringComparer.OrdinalIgnoreCase);

        public FormulaFieldDefinition this[string name]
        {
            get
            {
                if (!_items.TryGetValue(name, out var field))
                {
                    // Any name gets a new, empty formula here, whereas the Crystal Reports runtime
                    // raises an error for a formula the report does not define.
                    field = new FormulaFieldDefinition { Name = name };
                    _items[name] = field;
                }
                return field;
            }
        }

        public int Count => _items.Count;

        public IEnumerator GetEnumerator() => _items.Values.GetEnumerator();
    }

    public class ParameterFieldDefinition
    {
        public string Name { get; internal set; }
        public ParameterValues CurrentValues { get; private set; } = new ParameterValues();

        public void ApplyCurrentValues(ParameterValues values) => CurrentValues = values ?? new ParameterValues();
    }

    public class ParameterFieldDefinitions : IEnumerable
    {
        private readonly Dictionary<string, ParameterFieldDefinition> _items = new Dictionary<string, ParameterFieldDefinition>(StringComparer.OrdinalIgnoreCase);

        public ParameterFieldDefinition this[string name]
        {
            get
            {
                if (!_items.TryGetValue(name, out var field))
                {
                    field = new ParameterFieldDefinition { Name = name };
                    _items[name] = field;
                }
                return field;
            }
        }

        public IEnumerator GetEnumerator() => _items.Values.GetEnumerator();
    }

    public class DataDefinition
    {
        public FormulaFieldDefinitions FormulaFields { get; } = new FormulaFieldDefinitions();
        public ParameterFieldDefinitions ParameterFields { get; } = new ParameterFieldDefinitions();
        public string RecordSelectionFormula { get; set; } = "";
    }

    public class PrintOptions
    {
        public string PrinterName { get; set; } = "";
        public PageMargins PageMargins { get; private set; }

        public void ApplyPageMargins(PageMargins margins) => PageMargins = margins;
    }

    public class Table
    {
        public string Name { get; internal set; }
        public TableLogOnInfo LogOnInfo { get; private set; } = new TableLogOnInfo();

        public void ApplyLogOnInfo(TableLogOnInfo logOnInfo) => LogOnInfo = logOnInfo ?? new TableLogOnInfo();
    }

    public class Tables : IEnumerable
    {
        /// <summary>
        /// Nothing ever adds to this list, so a report here has no tables, whereas the runtime
        /// lists the tables of the loaded layout.
        /// </summary>
        private readonly List<Table> _items = new List<Table>();

        public int Count => _items.Count;
        public Table this[int index] => _items[index];

        public IEnumerator GetEnumerator() => _items.GetEnumerator();
    }

    public class Database
    {
        public Tables Tables { get; } = new Tables();
    }

    public class Subreports : IEnumerable
    {
        private readonly Dictionary<string, ReportDocument> _items = new Dictionary<string, ReportDocument>(StringComparer.OrdinalIgnoreCase);

        public ReportDocument this[string name]
        {
            get
            {
                if (!_items.TryGetValue(name, out var report))
                {
                    // An unknown name gives a new, empty report here, whereas the runtime knows
                    // only the subreports of the loaded layout.
                    report = new ReportDocument();
                    _items[name] = report;
                }
                return report;
            }
        }

        public int Count => _items.Count;

        public IEnumerator GetEnumerator() => _items.Values.GetEnumerator();
    }

    public class ReportDocument : IDisposable
    {
        private readonly Dictionary<string, object> _parameterValues = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);

        public string FileName { get; set; } = "";
        public string RecordSelectionFormula { get; set; } = "";
        public DataDefinition DataDefinition { get; } = new DataDefinition();
        public PrintOptions PrintOptions { get; } = new PrintOptions();
        public Database Database { get; } = new Database();
        public Subreports Subreports { get; } = new Subreports();
        public ParameterFields ParameterFields { get; } = new ParameterFields();
        public ConnectionInfo LogOnConnection { get; } = new ConnectionInfo();
        public string LastExportPath { get; private set; }
        public ExportFormatType LastExportFormat { get; private set; }
        public int PrintedCopies { get; private set; }
        public bool IsLoaded { get; private set; }

        public void Load(string filename)
        {
            // Only the path is kept: no file is opened or checked, whereas the runtime reads the
            // layout and throws when it cannot.
            FileName = filename;
            IsLoaded = true;
        }

        public void SetParameterValue(string name, object value)
        {
            _parameterValues[name] = value;
            var field = ParameterFields.GetOrAdd(name);
            field.CurrentValues = new ParameterValues { value };
        }

        public object GetParameterValue(string name) => _parameterValues.TryGetValue(name, out var value) ? value : null;

        public void SetDatabaseLogon(string user, string password, string server, string database)
        {
            LogOnConnection.UserID = user;
            LogOnConnection.Password = password;
            LogOnConnection.ServerName = server;
            LogOnConnection.DatabaseName = database;
        }

        public void SetDatabaseLogon(string user, string password)
        {
            LogOnConnection.UserID = user;
            LogOnConnection.Password = password;
        }

        /// <summary>Records the request; the stand-in renders nothing and writes no file.</summary>
        public void ExportToDisk(ExportFormatType formatType, string fileName)
        {
            LastExportFormat = formatType;
            LastExportPath = fileName;
        }

        /// <summary>Records the request; the stand-in sends nothing to a printer.</summary>
        public void PrintToPrinter(int nCopies, bool collated, int startPageN, int endPageN)
        {
            PrintedCopies += nCopies;
        }

        /// <summary>
        /// Does nothing here, whereas the runtime reads the report's data again.
        /// </summary>
        public void Refresh() { }

        public void Close()
        {
            IsLoaded = false;
        }

        public void Dispose() => Close();
    }
}
