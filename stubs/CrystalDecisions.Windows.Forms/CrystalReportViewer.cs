// Stand-in for CrystalDecisions.Windows.Forms.CrystalReportViewer (Crystal Reports runtime, a report
// renderer that no registry serves). A plain stand-in that lets the report preview screen run: it keeps
// the report source, selection formula, zoom, page and button settings its callers set, draws the
// report's file name and page instead of rendering it, and hands printing to the source document.
using System.Drawing;
using System.Windows.Forms;
using CrystalDecisions.CrystalReports.Engine;

namespace CrystalDecisions.Windows.Forms
{
    public class CrystalReportViewer : Control
    {
        private object _reportSource;

        public object ReportSource
        {
            get { return _reportSource; }
            set { _reportSource = value; CurrentPageNumber = 1; Invalidate(); }
        }

        public string SelectionFormula { get; set; } = "";
        public bool DisplayGroupTree { get; set; } = true;
        public bool ShowGroupTreeButton { get; set; } = true;
        public bool ShowPrintButton { get; set; } = true;
        public bool ShowExportButton { get; set; } = true;
        public int ZoomFactor { get; private set; } = 100;
        public int CurrentPageNumber { get; private set; } = 1;

        public void Zoom(int zoomFactor) { ZoomFactor = zoomFactor; Invalidate(); }

        public void ShowFirstPage() { ShowNthPage(1); }
        public void ShowPreviousPage() { ShowNthPage(CurrentPageNumber - 1); }
        public void ShowNextPage() { ShowNthPage(CurrentPageNumber + 1); }
        // Nothing is rendered, so the page count is unknown: the last page is the current one.
        public void ShowLastPage() { ShowNthPage(CurrentPageNumber); }

        public void ShowNthPage(int pageNumber)
        {
            CurrentPageNumber = pageNumber < 1 ? 1 : pageNumber;
            Invalidate();
        }

        public void RefreshReport() { Invalidate(); }

        /// <summary>Prints the whole source document once, as the viewer's print button does.</summary>
        public void PrintReport()
        {
            var documento = _reportSource as ReportDocument;
            if (documento != null)
                documento.PrintToPrinter(1, true, 0, 0);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var documento = _reportSource as ReportDocument;
            var texto = documento == null ? "" : documento.FileName + "  (" + CurrentPageNumber + ")";
            TextRenderer.DrawText(e.Graphics, texto, Font, new Point(8, 8), ForeColor);
        }
    }
}
