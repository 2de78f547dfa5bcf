// Stand-in for CrystalDecisions.Shared (Crystal Reports runtime, a report renderer that no registry
// serves). A plain stand-in: it holds the logon, margin and parameter values the callers set; nothing
// here renders a report. Only the members 026 uses.
using System.Collections;
using System.Collections.Generic;

namespace CrystalDecisions.Shared
{
    public enum ExportFormatType
    {
        NoFormat = 0,
        CrystalReport = 1,
        RichText = 2,
        WordForWindows = 3,
        Excel = 4,
        PortableDocFormat = 5,
        HTML32 = 6,
        HTML40 = 7
    }

    public class ConnectionInfo
    {
        public string ServerName { get; set; }
        public string DatabaseName { get; set; }
        public string UserID { get; set; }
        public string Password { get; set; }
        public bool IntegratedSecurity { get; set; }
    }

    public class TableLogOnInfo
    {
        public ConnectionInfo ConnectionInfo { get; set; } = new ConnectionInfo();
        public string TableName { get; set; }
    }

    public struct PageMargins
    {
        public int leftMargin;
        public int topMargin;
        public int rightMargin;
        public int bottomMargin;

        public PageMargins(int leftMargin, int topMargin, int rightMargin, int bottomMargin)
        {
            this.leftMargin = leftMargin;
            this.topMargin = topMargin;
            this.rightMargin = rightMargin;
            this.bottomMargin = bottomMargin;
        }
    }

    public class ParameterValues : List<object>
    {
        public void AddValue(object value) => Add(value);
    }

    public class ParameterField
    {
        public string Name { get; set; }
        public ParameterValues CurrentValues { get; set; } = new ParameterValues();
    }

    public class ParameterFields : IEnumerable
    {
        private readonly List<ParameterField> _items = new List<ParameterField>();

        public int Count => _items.Count;

        /// <summary>The field of that name, or null when the report has none (callers test IsNothing).</summary>
        public ParameterField this[string name] => _items.Find(p => string.Equals(p.Name, name, System.StringComparison.OrdinalIgnoreCase));

        public ParameterField this[int index] => _items[index];

        public ParameterField GetOrAdd(string name)
        {
            var field = this[name];
            if (field == null)
            {
                field = new ParameterField { Name = name };
                _items.Add(field);
            }
            return field;
        }

        public IEnumerator GetEnumerator() => _items.GetEnumerator();
    }
}
