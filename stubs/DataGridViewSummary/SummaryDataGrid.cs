// Stand-in for the SummaryDataGrid / DataHelper.DataGridViewSummary grid component (outside code that
// no registry serves). Written from its callers in 026: the designers set SummaryColumns,
// SummaryRowVisible, SummaryRowBackColor, SummaryRowSpace, SumRowHeaderText, SumRowHeaderTextBold and
// DisplaySumRowHeader; the forms switch SummaryRowVisible. The grid keeps the totals of the summary
// columns and draws them in a strip at its bottom while SummaryRowVisible is on.
using System;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;

namespace SummaryDataGrid
{
    public class SummaryDataGrid : DataGridView
    {
        private string[] _summaryColumns = new string[0];
        private bool _summaryRowVisible;
        private int _summaryRowSpace;

        public string[] SummaryColumns
        {
            get => _summaryColumns;
            set { _summaryColumns = value ?? new string[0]; Invalidate(); }
        }

        public bool SummaryRowVisible
        {
            get => _summaryRowVisible;
            set { _summaryRowVisible = value; Invalidate(); }
        }

        public Color SummaryRowBackColor { get; set; } = SystemColors.Info;

        public int SummaryRowSpace
        {
            get => _summaryRowSpace;
            set { _summaryRowSpace = Math.Max(0, value); Invalidate(); }
        }

        public string SumRowHeaderText { get; set; } = "";
        public bool SumRowHeaderTextBold { get; set; }
        public bool DisplaySumRowHeader { get; set; }

        /// <summary>Sum of the numeric values of a column over the grid's rows (the new row and empty cells left out).</summary>
        public decimal ColumnSum(string columnName)
        {
            if (!Columns.Contains(columnName)) return 0m;
            decimal total = 0m;
            foreach (DataGridViewRow row in Rows)
            {
                if (row.IsNewRow) continue;
                object value = row.Cells[columnName].Value;
                if (value == null || value is DBNull) continue;
                if (value is IConvertible)
                {
                    try { total += Convert.ToDecimal(value, CultureInfo.CurrentCulture); }
                    catch (FormatException) { }
                    catch (InvalidCastException) { }
                }
            }
            return total;
        }

        protected override void OnRowsAdded(DataGridViewRowsAddedEventArgs e) { base.OnRowsAdded(e); InvalidateSummary(); }
        protected override void OnRowsRemoved(DataGridViewRowsRemovedEventArgs e) { base.OnRowsRemoved(e); InvalidateSummary(); }
        protected override void OnCellValueChanged(DataGridViewCellEventArgs e) { base.OnCellValueChanged(e); InvalidateSummary(); }
        protected override void OnDataBindingComplete(DataGridViewBindingCompleteEventArgs e) { base.OnDataBindingComplete(e); InvalidateSummary(); }

        private void InvalidateSummary()
        {
            if (_summaryRowVisible) Invalidate();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (!_summaryRowVisible || _summaryColumns.Length == 0) return;

            int height = RowTemplate.Height + _summaryRowSpace;
            var strip = new Rectangle(0, ClientSize.Height - height, ClientSize.Width, height);
            using (var back = new SolidBrush(SummaryRowBackColor))
                e.Graphics.FillRectangle(back, strip);

            if (DisplaySumRowHeader && RowHeadersVisible)
            {
                using (var headerFont = new Font(Font, SumRowHeaderTextBold ? FontStyle.Bold : FontStyle.Regular))
                    TextRenderer.DrawText(e.Graphics, SumRowHeaderText, headerFont,
                        new Rectangle(0, strip.Top, RowHeadersWidth, height), ForeColor, TextFormatFlags.VerticalCenter);
            }

            foreach (string name in _summaryColumns)
            {
                if (!Columns.Contains(name) || !Columns[name].Visible) continue;
                Rectangle cell = GetColumnDisplayRectangle(Columns[name].Index, true);
                if (cell.Width <= 0) continue;
                string format = Columns[name].DefaultCellStyle.Format;
                string text = ColumnSum(name).ToString(string.IsNullOrEmpty(format) ? "N2" : format, CultureInfo.CurrentCulture);
                TextRenderer.DrawText(e.Graphics, text, Font, new Rectangle(cell.Left, strip.Top, cell.Width, height), ForeColor,
                    TextFormatFlags.Right | TextFormatFlags.VerticalCenter);
            }
        }
    }
}

namespace DataHelper.DataGridViewSummary
{
    /// <summary>The same grid under the name the newer designers create (they assign it to fields typed as SummaryDataGrid).</summary>
    public class DataGridViewSummary : global::SummaryDataGrid.SummaryDataGrid
    {
    }
}
